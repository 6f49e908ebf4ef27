' Produces an alert report over ADLogic rows, driven either by a saved report definition or by a
' caller-supplied list. SetColsFromRi picks the saved columns or DefaultColumnBuilder's defaults,
' forcing site and venue into grouping. GetDatasource fills the shared row list _lst from the
' alert service using the period and the definition's severity and site keys, then links each row
' to its AMLMiscAlert record. The header, file name and CSV export all read _lst, so GetDatasource
' or SetFromList must run before them. TCBuild colours every detail cell from its row's GetColor.
Imports System.ComponentModel
Imports LorbeZo
Imports LorbeZo.ReportObjects
Imports LorbeZo.rptAlert
Imports MivaLio.CollectionsEx
Imports MivaLio.DateTimes
Imports DAL.Serv
Imports DAL.OBJ
Imports LorbeZo.ReportmakerWithcolumns(Of LorbeZo.ReportObjects.ADLogic)
Imports MivaLio.IEnumberableAndList
Imports DevReportSettings
Imports DevReports.Columns
Imports DevReports.CSObject
Imports DevExpress.XtraReports.UI
Imports AMReportLogic.Reportmakers.ScheduledALMListReportmaker.DefaultColumnBuilder

Namespace Reportmakers
''' <summary>
''' _lst, _rd and the base class's _er are the shared state that data loading, headers and export
''' all read.
''' </summary>
Public Class ScheduledALMListReportmaker
    Inherits LorbeZo.ReportmakerWithcolumns(Of LorbeZo.ReportObjects.ADLogic)

    ''' <summary>
    ''' Current rows; set by GetDatasource or SetFromList and read by BuilderHeader and GetCSVdata.
    ''' </summary>
    Private _lst As List(Of ADLogic)
    ''' <summary>
    ''' An explicit period; when it is Nothing, ReportPeriods derives one from _er.
    ''' </summary>
    Private _rd As ReportDates
    ''' <summary>
    ''' Cached config, filled on first use by Cfg.
    ''' </summary>
    Private _cfg As SiteConfigSetting


    ''' <summary>
    ''' When True, GetDatasource returns _lst untouched, skipping both the query and the parent
    ''' linking.
    ''' </summary>
    Private _usedirectList As Boolean
    ''' <summary>Whether ILGA (EFTI failure warning) alerts are listed when the report names no severities.</summary>
    Public Property ViewILGAAlerts As Boolean = True

    ''' <summary>
    ''' Sites are loaded here from the definition's site keys, and BuilderHeader uses them to name a
    ''' single selected site.
    ''' </summary>
    Public Sub New(er As EReport, rd As ReportDates)
        _er = er
        _rd = rd
        _lstsite = GetSites()
    End Sub

    ''' <summary>
    ''' With no definition there are no saved columns, severity or site filters, and _lstsite stays
    ''' empty.
    ''' </summary>
    Public Sub New(rd As ReportDates)
        _rd = rd
    End Sub

    Public Overrides Sub SetColsFromRi()
        ' Starting empty makes the default-column fallback below apply when there is no
        ' definition.
        Dim _lstinfos As List(Of Eric) = New List(Of Eric)

        If _er IsNot Nothing Then
            ' Site and venue columns both get GroupIndex 0 and VisibleIndex -1, so they group the
            ' rows but never appear as detail cells.
            _lstinfos = DAL.Serv.ERIColumnSv.Inst.GetFromRI(Of Eric)(_er, False)

            For Each col In _lstinfos

                If col.FieldName = prop.SiteName Then
                    col.GroupIndex = 0
                    col.VisibleIndex = -1

                End If
                If col.FieldName = prop.VenueId Then
                    'need to group by venue.  venue = node
                    col.GroupIndex = 0
                    col.VisibleIndex = -1

                End If
            Next
        End If

        ' This also covers a definition that has no saved columns.
        If _lstinfos.Count = 0 Then
            _lstinfos = DefaultColumnBuilder.GetColinfos(Of Eric)(GetType(ADLogic))
        End If
        MyBase.SetColumns(_lstinfos)
        ' The filter is applied only after SetColumns has built the columns it refers to.
        If _tcb IsNot Nothing AndAlso _er IsNot Nothing Then
            _tcb.SetFilter(_er.ActiveFilter)
        End If


    End Sub

    Protected Overrides Sub AfterFirstDatsourceCreated(lst As IList)

        ' The cast holds because GetNewRptInfo creates an rptAlert.RptInfo.
        Dim rptinfo = DirectCast(_rptInfo, rptAlert.RptInfo)

        ' Group headers show only on multi-site installs.
        rptinfo.SetGroupHeadervisible(Sitesv.Inst.HasMultipleSites)

        ' An empty result hides the detail band instead of printing empty rows.
        If lst.Count = 0 Then
            rptinfo.hidedetails()
        End If

    End Sub

    Private ReadOnly Property Cfg As SiteConfigSetting
        Get
            ' If GetOne returns Nothing, the lookup repeats on every access.
            If _cfg Is Nothing Then
                _cfg = SiteConfigSettingSv.Inst.GetOne()
            End If
            Return _cfg
        End Get
    End Property

    Public Overrides ReadOnly Property ReportFilename As String
        Get
            ' For example, VenueGroup "North" gives "North_Alert Report".
            Return If(Cfg IsNot Nothing, Cfg.VenueGroup & "_Alert Report", "Alert Report")
        End Get
    End Property

    Public Overrides ReadOnly Property EmailSubject As String
        Get
            ' Appends the period start only for an explicitly set _rd, not for a period derived by
            ' ReportPeriods.
            Return BuilderHeader(" ") & If(_rd IsNot Nothing, " " & _rd.ReportStartTime.AusLongDate, "")
        End Get
    End Property

    Public Overrides ReadOnly Property Header() As String
        Get
            Return BuilderHeader(" ")
        End Get
    End Property

    ''' <summary>
    ''' Builds "&lt;filter&gt;&lt;space&gt;&lt;name&gt;"; with "_", venue "V1", site "Main" and name
    ''' "Daily" on a single-site install this gives "_V1_Main_Daily", including a leading separator.
    ''' </summary>
    Private Function BuilderHeader(Optional space As String = " ") As String

        Dim headerText = " Alert Report"
        If _er IsNot Nothing Then
            headerText = _er.Name
        End If
        Dim Filtervalue = ""
        ' Reads _lst, so the rows must be loaded first.
        If _lst.Count > 0 Then
            If Not Sitesv.Inst.HasMultipleSites Then
                Filtervalue = String.Concat(space, _lst(0).VenueId, space, _lst(0).SiteName)
            ElseIf _lstsite.Count = 1 Then
                Filtervalue = String.Concat(_lstsite(0).VenueId, space, _lstsite(0).SiteName)
            End If
        End If
        ' The venue group is the fallback both when there are no rows and when several sites are
        ' selected.
        If Filtervalue = "" AndAlso Cfg IsNot Nothing Then
            Filtervalue = Cfg.VenueGroup
        End If

        Return String.Concat(Filtervalue, space, headerText)
    End Function

    Function GetSites() As List(Of DAL.OBJ.Site)
        ' Without a definition this returns an empty list, so the single-site header branch never
        ' matches.
        Return If(_er IsNot Nothing, DAL.Serv.Sitesv.Inst.GetsiteList(_er.SitePKs.CSVListInt), New List(Of DAL.OBJ.Site)) 'empty list
    End Function

    ''' <summary>
    ''' The underscore form is used as the CSV file short name.
    ''' </summary>
    Public ReadOnly Property HeaderNoSpace() As String
        Get
            Return BuilderHeader("_")
        End Get
    End Property
    ''' <summary>
    ''' Initialised to an empty list so BuilderHeader's Count check works after New(rd); New(er, rd)
    ''' replaces it.
    ''' </summary>
    Private _lstsite As New List(Of Site)



    Public Overrides Property ReportPeriods As ReportDates
        Get

            ' Order of precedence: an explicit period, then the current period of the definition's
            ' schedule at Now, then a default ReportDates; derived periods are not stored, so each
            ' read recomputes them.
            If _rd IsNot Nothing Then
                Return _rd
            ElseIf _er IsNot Nothing Then
                Return ReportDates.GetCurrentPeriod(_er.StartDateTime, _er.Interval, Now)
            Else
                Return New ReportDates
            End If
        End Get
        Set(value As ReportDates)
            _rd = value
        End Set
    End Property


    Public Overrides Sub BuildParentDictsandOtherInit()
    End Sub

    Public Sub SetFromList(lst As List(Of ADLogic))
        _usedirectList = True
        _lst = lst
    End Sub

    Public Sub SetToLastFullperiod()
        ' Needs a definition; the result is stored through the setter into _rd.
        ReportPeriods = _er.GetLastFullPeriodDates(1)
    End Sub
    Public Overrides Function GetDatasource() As IList

        If Not _usedirectList Then
            ' Read once so that start and end come from the same derived period.
            Dim dts = ReportPeriods
            Dim lstseverity As List(Of NMPApp.AlertdataReportSeverity) = Nothing
            If _er IsNot Nothing Then
                lstseverity = CR.CSV.Converter.GetEnumlist(Of NMPApp.AlertdataReportSeverity)(_er.Filter1PKs)
            End If

            Dim lstsites As List(Of Integer) = Nothing

            If _er IsNot Nothing Then
                lstsites = CR.CSV.Converter.Getlist(_er.SitePKs)
            End If

            ' ViewILGAAlerts is passed through with the severity and site lists.
            _lst = DAL.Serv.AlertDataSv.Inst.AlertDataBetweenDesc(Of ADLogic)(dts.ReportStartDate, dts.ReportEndDate, lstseverity, lstsites, ViewILGAAlerts)


            ' All AMLMiscAlert records are loaded once into a dictionary keyed by ID, so linking
            ' costs one query; rows whose ID is absent keep no parent.
            Dim amlmds = DAL.OBJ.AMLMiscAlert.DB.GetDictAll(Of DAL.OBJ.AMLMiscAlert)()
            For Each rd In _lst

                If amlmds.ContainsKey(rd.AMLMiscAlert_ID) Then
                    rd.AMLMiscAlert_Parent = amlmds(rd.AMLMiscAlert_ID)
                End If
            Next

        End If
        Return _lst


    End Function

    Public Overrides Function GetCSVdata() As ReportMakerBase.CsvInfo

        Dim csvinfo As ReportMakerBase.CsvInfo = New ReportMakerBase.CsvInfo()
        ' Exports whatever _lst holds at the time of the call, using the report's cell bindings.
        Dim cib = New ReportmakerWithcolumns(Of ADLogic).CSVCreatorUsingCellbinding(Me, _lst)
        csvinfo.Csv = cib.GetCSVString
        ' The CSV is dated by the period's end.
        csvinfo.Filedate = ReportPeriods.ReportEndDate
        csvinfo.Fileshortname = HeaderNoSpace

        Return csvinfo
    End Function


    Protected Overrides Function GetNewRptInfo() As IReportInfoData

        Return New rptAlert.RptInfo()
    End Function

    Protected Overrides Function GetNewtablecolbuilder() As TableColumnBuilder

        Return New TCBuild(GetType(ADLogic))

    End Function


    ''' <summary>
    ''' After the base class builds the detail row, each cell's BeforePrint is hooked so its text
    ''' colour follows the row being printed.
    ''' </summary>
    Private Class TCBuild
        Inherits TableColumnBuilder


        Sub New(stype As Type)
            MyBase.New(stype)
        End Sub

        Public Overrides Sub BuildDetailFields(XrTable1 As XRTable)
            MyBase.BuildDetailFields(XrTable1)

            ' Only the first row of the table is treated as the detail row.
            For Each c In XrTable1.Rows(0).Cells
                AddHandler DirectCast(c, XRTableCell).BeforePrint, AddressOf _tc_BeforePrint

            Next

        End Sub


        Private Sub _tc_BeforePrint(sender As Object, e As CancelEventArgs)
            Dim xrtc As XRTableCell = TryCast(sender, XRTableCell)
            If xrtc IsNot Nothing Then
                ' Rows that are not ADLogic leave the cell's current colour unchanged.
                Dim bl = TryCast(xrtc.Report.GetCurrentRow, ADLogic)
                If bl IsNot Nothing Then
                    xrtc.ForeColor = bl.GetColor()
                End If
            End If

        End Sub
    End Class

    Public Class DefaultColumnBuilder
        ''' <summary>
        ''' Shared property-name holder; SetColsFromRi reaches it through the Imports of this class.
        ''' </summary>
        Public Shared prop As ADLogic.sprop = ADLogic.ExProp
        ''' <summary>
        ''' Re-evaluated on every read, so it follows the current site count.
        ''' </summary>
        Protected Shared ReadOnly Property ShowsiteNames As Boolean
            Get
                Return Sitesv.Inst.HasMultipleSites

            End Get
        End Property

        ''' <summary>
        ''' Returns hidden group columns (site only on multi-site installs, then venue) followed by
        ''' thirteen visible columns with VisibleIndex 0 to 12 in the order they are added.
        ''' </summary>
        Public Shared Function GetColinfos(Of t As {Eric, New})(stype As Type) As List(Of t)

            Dim lsteric As List(Of t) = New List(Of t)


            Dim pdc = System.ComponentModel.TypeDescriptor.GetProperties(stype)
            If ShowsiteNames Then

                lsteric.Add(New t With {.RelativeWidth = 73, .FieldName = prop.SiteName, .SumType = SummaryItemType.None, .VisibleIndex = -1, .GroupIndex = 0})

            End If

            lsteric.Add(New t With {.RelativeWidth = 78, .FieldName = prop.VenueId, .SumType = SummaryItemType.None, .VisibleIndex = -1, .GroupIndex = 0})

            ' i is bumped after each add, so the visible order is exactly the add order.
            Dim i = 0
            lsteric.Add(New t With {.RelativeWidth = 73, .Caption = "GMID", .FieldName = prop.egmElectronicId, .SumType = SummaryItemType.None, .VisibleIndex = i})
            i += 1
            lsteric.Add(New t With {.RelativeWidth = 73, .Caption = "MachineType", .FieldName = prop.MachineTypeString, .SumType = SummaryItemType.None, .VisibleIndex = i})
            i += 1
            lsteric.Add(New t With {.RelativeWidth = 114, .FieldName = prop.updatedTime, .Caption = "Update Time", .SumType = SummaryItemType.None, .VisibleIndex = i, .FormatType = FormatType.Custom, .SFormat = "{0:dd/MM/yyyy HH:mm:ss}"})
            i += 1

            lsteric.Add(New t With {.RelativeWidth = 68, .Caption = "Alert Type/Severity", .FieldName = prop.SeverityString, .SumType = SummaryItemType.None, .VisibleIndex = i})
            i += 1
            lsteric.Add(New t With {.RelativeWidth = 110, .FieldName = prop.IsMultiSession, .Caption = "Is Multi Session", .SumType = SummaryItemType.None, .VisibleIndex = i})
            i += 1

            lsteric.Add(New t With {.RelativeWidth = 62, .FieldName = prop.TotalRating, .Caption = "Total Rating", .SumType = SummaryItemType.None, .VisibleIndex = i, .FormatType = FormatType.Numeric, .SFormat = "N02"})
            i += 1

            lsteric.Add(New t With {.RelativeWidth = 47, .FieldName = prop.FundsInAtAlert, .Caption = "Cash In", .SumType = SummaryItemType.None, .VisibleIndex = i, .FormatType = FormatType.Numeric, .SFormat = "N02"})
            i += 1

            lsteric.Add(New t With {.RelativeWidth = 57, .FieldName = prop.ElectronicFundsInAtAlert, .Caption = "Electronic Funds In", .SumType = SummaryItemType.None, .VisibleIndex = i, .FormatType = FormatType.Numeric, .SFormat = "N02"})
            i += 1
            lsteric.Add(New t With {.RelativeWidth = 47, .FieldName = prop.TicketedFundsInAtAlert, .Caption = "Ticketed Funds In", .SumType = SummaryItemType.None, .VisibleIndex = i, .FormatType = FormatType.Numeric, .SFormat = "N02"})
            i += 1
            ' This is the only summed column; Turnover and Average Bet are averaged and the rest
            ' have no summary.
            lsteric.Add(New t With {.RelativeWidth = 82, .FieldName = prop.GamesandSAPWonAtAlert, .Caption = "Game And SAP Won", .SumType = SummaryItemType.Sum, .VisibleIndex = i, .FormatType = FormatType.Numeric, .SFormat = "N02"})
            i += 1


            lsteric.Add(New t With {.RelativeWidth = 49, .Caption = "Funds Out", .FieldName = prop.FundsOutAtAlert, .SumType = SummaryItemType.None, .VisibleIndex = i, .FormatType = FormatType.Numeric, .SFormat = "N02"})
            i += 1

            lsteric.Add(New t With {.RelativeWidth = 49, .Caption = "Turnover", .FieldName = prop.TurnoverAtAlert, .SumType = SummaryItemType.Average, .VisibleIndex = i, .FormatType = FormatType.Numeric, .SFormat = "p"})

            i += 1

            lsteric.Add(New t With {.RelativeWidth = 47, .Caption = "Average Bet", .FieldName = prop.AveragBetAtAlert, .SumType = SummaryItemType.Average, .VisibleIndex = i, .SFormat = "N03"})
            i += 1

            ' SetFormat replaces SFormat and FormatType with type-based defaults wherever the
            ' field names a property of stype, so the formats given above survive only for fields
            ' it cannot find.
            For Each col In lsteric
                col.SetFormat(pdc)
            Next

            Return lsteric

        End Function


        ''' <summary>
        ''' Column type whose SumType can be set, used for both saved and default columns.
        ''' </summary>
        Public Class Eric
            Inherits ERIColumn

            ''' <summary>Settable here so the default columns can be given their sums; it writes the saved field.</summary>
            Public Shadows Property SumType As SummaryItemType
                Get
                    ' Converts the stored short back to the summary enum.
                    Return CType(_SumType, SummaryItemType)
                End Get
                Set(value As SummaryItemType)
                    _SumType = CShort(value)
                End Set
            End Property


            ''' <summary>
            ''' Type lookups resolve against ERIColumn rather than this subclass.
            ''' </summary>
            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(ERIColumn)
                End Get
            End Property

            Public Overrides Sub SetFormat(pdcol As PropertyDescriptorCollection)
                ' An unknown FieldName yields Nothing here, leaving the existing formats in place.
                Dim pdc As PropertyDescriptor = pdcol(FieldName)

                If pdc IsNot Nothing Then
                    SFormat = GetDefaultReportFormat(pdc.PropertyType)
                    FormatType = GetDefaultReportformatType(pdc.PropertyType)
                End If

            End Sub
        End Class


    End Class
End Class
End Namespace
