' Extends the report maker with a column layout driven by a TableColumnBuilder over rows of type
' c. SetColumns creates the builder and gives it the columns, the row type and any filter.
' BuildReport then uses the builder to lay out header, detail, sorting and sum tables on each
' fresh report, before Init and the data sources, and hands Datasource1 to it. Filter changes are
' forwarded to the builder once it exists, and the class passes itself to the sum builders as the
' ICustomSumGetter.
Imports DevExpress
Imports DevExpress.XtraPrinting
Imports MivaLio
Imports DevReportSettings

Imports DevExpress.XtraReports.UI

Public MustInherit Class ReportmakerGrid(Of t As XtraReports.UI.XtraReport, c As Class)

    Inherits ReportMaker(Of t)
    Implements DevReports.Columns.TableColumnBuilder.ICustomSumGetter


    ''' <summary>
    ''' Created by SetColumns; while it is Nothing, BuildReport lays out no columns and Filter is
    ''' only stored.
    ''' </summary>
    Protected _tcb As DevReports.Columns.TableColumnBuilder

    Public Overrides Property Filter As String
        Get
            Return Me._Activefilter
        End Get
        Set(value As String)
            _Activefilter = value

            If (_tcb IsNot Nothing) Then
                _tcb.SetFilter(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the builder's display form of the filter once columns are set, and the raw Filter
    ''' string otherwise.
    ''' </summary>
    Public ReadOnly Property FilterDisplayForuser As String
        Get
            Dim s = Filter
            If (_tcb IsNot Nothing) Then
                s = _tcb.GetFilterforDisplay
            End If

            Return s
        End Get
    End Property

    Public Sub Savecols(obj As Object)

        If (_tcb IsNot Nothing) Then
            _tcb.Savecols(obj)
        End If
    End Sub

#Region "assigning Track values columngs"


    Protected Overrides ReadOnly Property GetColumnsdataType As System.Type
        Get
            Return GetType(c)


        End Get
    End Property

#Region "Make the report table and fill with sprocs items"

    ''' <summary>
    ''' Runs only when columns were set and the report info implements IReportInfoWithColumns; each
    ''' table is optional and skipped when Nothing. Group footer sums get a top border, while the
    ''' report summary gets none.
    ''' </summary>
    Protected Overridable Sub BuildColumns(tcb As DevReports.Columns.TableColumnBuilder, rpt As t)
        Dim rptTypeInfo = TryCast(_rptInfo, IReportInfoWithColumns(Of t))

        If (_tcb IsNot Nothing AndAlso rptTypeInfo IsNot Nothing) Then

            Dim PageHeader As XRTable
            With tcb


                PageHeader = rptTypeInfo.PageHeaderTable
                If (PageHeader IsNot Nothing) Then
                    .BuildPageHeader(PageHeader)
                End If

                ' 3.                Creates the columns
                Dim tbl As XRTable
                tbl = rptTypeInfo.DetailsTable
                If (tbl IsNot Nothing) Then
                    .BuildDetailFields(tbl)

                End If

                Dim rpPageFooterTable = rptTypeInfo.Detail
                If (rpPageFooterTable IsNot Nothing) Then
                    tcb.BuildDetailSorting(rpPageFooterTable)
                End If

                With _tcb
                    tbl = rptTypeInfo.GroupFooterTable1
                    If (tbl IsNot Nothing) Then
                        .Groupsum1builder.BuildSumTable(tbl, Me, BorderSide.Top)
                    End If
                    tbl = rptTypeInfo.GroupFooterTable2

                    If (tbl IsNot Nothing) Then
                        .Groupsum2builder.BuildSumTable(tbl, Me, BorderSide.Top)
                    End If

                    tbl = rptTypeInfo.ReportSummaryTable
                    If (tbl IsNot Nothing) Then
                        'applies to report summary
                        .Reportsumbuilder.BuildSumTable(tbl, Me, BorderSide.None)
                    End If
                End With
            End With
        End If
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' Creates a new builder on each call, replacing earlier columns, and reapplies the stored
    ''' filter, so setting Filter before or after the columns has the same effect.
    ''' </summary>
    Public Sub SetColumns(Of a As IColumn)(cols As List(Of a))

        _tcb = GetNewtablecolbuilder()
        _tcb.SetColumns(cols)

        _tcb.SetdsType(Of c)()
        If (Me.Filter <> "") Then
            _tcb.SetFilter(Me.Filter)
        End If

    End Sub

    ''' <summary>
    ''' Needs SetColumns to have run first, since it adds to the existing builder.
    ''' </summary>
    Public Sub AddColumns(Of a As IColumn)(cols As List(Of a))

        _tcb.SetColumns(cols)

        If (Me.Filter <> "") Then
            _tcb.SetFilter(Me.Filter)
        End If

    End Sub
    ''' <summary>
    ''' Unlike the base, the columns are laid out on the new report before Init, and setDS receives
    ''' Datasource1 right after it is assigned.
    ''' </summary>
    Public Overrides Sub BuildReport()
        ClearAttachments()
        _rptInfo = GetNewRptInfo()
        _rptInfo.InitRpt()
        If (_tcb IsNot Nothing) Then
            BuildColumns(_tcb, _rptInfo.Rpt)
        End If

        If (_wasIitialised = False) Then
            Me.Init()
            _wasIitialised = True
        End If

        If (Filter <> "") Then
            _rptInfo.Rpt.FilterString = Me.Filter
        End If
        _rptInfo.Datasource1 = Me.GetDatasource1()
        If (_tcb IsNot Nothing) Then
            _tcb.setDS(_rptInfo.Datasource1)
        End If
        _rptInfo.Datasource2 = Me.Getdatasource2()

        SetDateTimeandOtherDetails(_rptInfo.Rpt)
        If (_rptInfo.Header IsNot Nothing) Then
            _rptInfo.Header.Text = Getheader()
        End If


        WasBuilt = True
    End Sub

    ''' <summary>
    ''' By default, no field gets a custom sum; this object is passed to each sum builder in
    ''' BuildColumns.
    ''' </summary>
    Public Overridable Function Getcustomsum(fieldname As String, sumruntype As SummaryRunning, level As Integer) As Columns.TableColumnBuilder.CustomsumMakerBase Implements Columns.TableColumnBuilder.ICustomSumGetter.Getcustomsum
        Return Nothing
    End Function


End Class
