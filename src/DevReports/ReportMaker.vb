' Builds a DevExpress XtraReport from data supplied by subclasses and delivers it as a PDF stream,
' as HTTP content, or as email with PDF and CSV attachments. BuildReport gets a fresh report info
' from GetNewRptInfo, runs Init once per instance, applies Filter, assigns both data sources,
' fills the header and date labels, and then sets WasBuilt. Most export and send paths build first
' only when WasBuilt is false, while BuildGetReportMessage always rebuilds. ClearAttachments
' disposes the current report and clears WasBuilt. The nested Reportmessage,
' ReportAttachmentCreator and CSVCreatorUsingCellbinding all read the same maker's report info, so
' they see the report that was built last.
Imports MivaLio
Imports DevExpress

Partial Public MustInherit Class ReportMaker(Of t As XtraReports.UI.XtraReport)
    Implements DevReports.IReportmaker
    ''' <summary>
    ''' Holds the report info from the last BuildReport. It is Nothing before the first build and
    ''' after ClearAttachments, so RPT, rptInfo and the export methods rely on a build having run.
    ''' </summary>
    Protected _rptInfo As IReportInfo(Of t)

    ''' <summary>
    ''' Set after the first Init call made from BuildReport, so later rebuilds skip Init; Init calls
    ''' made directly by the send methods do not set it.
    ''' </summary>
    Protected _wasIitialised As Boolean
#Region "Errors and datawarnings"
    ''' <summary>
    ''' Backing field for Filter; when it is not empty, BuildReport copies it into the report's
    ''' FilterString.
    ''' </summary>
    Protected _Activefilter As String

#End Region

#Region "Build Datasource"


    Public MustOverride Function GetDatasource1() As Object Implements IReportmaker.GetDatasource1

#End Region
#Region "Must override to set the Tab"

    Public MustOverride Sub Init() Implements IReportmaker.Init
    ''' <summary>
    ''' Called on every BuildReport to get a fresh report info, because ClearAttachments disposes
    ''' the previous report.
    ''' </summary>
    Protected MustOverride Function GetNewRptInfo() As IReportInfo(Of t)
    ''' <summary>
    ''' Nothing before a build, or when the report info from GetNewRptInfo does not implement
    ''' IReportInfoWithColumns.
    ''' </summary>
    Public ReadOnly Property IReportInfoWithCols() As IReportInfoWithColumns(Of t)
        Get
            Return TryCast(_rptInfo, IReportInfoWithColumns(Of t))
        End Get
    End Property
#End Region

    Public Overridable Property Filter As String Implements IReportmaker.Filter
        Get
            Return _Activefilter
        End Get
        Set(value As String)
            _Activefilter = value
        End Set
    End Property


    Protected Sub New()

    End Sub


#Region "Builde events"
    Protected Overridable Sub OnSummaryReset(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Protected Overridable Sub OnSummaryRowChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Protected Sub OnSummaryGetResult(ByVal sender As System.Object, ByVal e As DevExpress.XtraReports.UI.SummaryGetResultEventArgs)
    End Sub

#End Region
#Region "Build DataSource"
    Public Overridable ReadOnly Property RPT As XtraReports.UI.XtraReport Implements IReportmaker.RPT
        Get
            Return _rptInfo.Rpt
        End Get
    End Property
    Public ReadOnly Property ReportInfo As IReportInfoBase Implements IReportmaker.ReportInfo
        Get
            Return _rptInfo
        End Get
    End Property
    Public Overridable Function GetReportattachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator Implements IReportmaker.GetReportattachmentCreator
        Return (New ReportAttachmentCreator(Me))
    End Function

    Protected Overridable Function GetNewtablecolbuilder() As Columns.TableColumnBuilder
        Return New Columns.TableColumnBuilder(Me)
    End Function

    Public Overridable Function GetCSVAttachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator Implements IReportmaker.GetCSVAttachmentCreator
        Return New DevReports.CSVAttachments.CSVAttachCreator(Me)
    End Function
    Public Overridable Property ReportPeriods As MivaLio.DateTimes.ReportDates Implements IReportmaker.ReportPeriods

    ''' <summary>
    ''' WasBuilt is reset here, so the next export or send builds the report again after a clear.
    ''' </summary>
    Public Overridable Sub ClearAttachments() Implements IReportmaker.ClearAttachments
        If (_rptInfo IsNot Nothing) Then
            _rptInfo.Rpt.Dispose()
            _rptInfo = Nothing
        End If
        WasBuilt = False

    End Sub

    ''' <summary>
    ''' Exports the current report as PDF into a new stream on each call; the caller owns that
    ''' stream. A built report is required.
    ''' </summary>
    Protected Overridable Function GetMemoryStream() As System.IO.MemoryStream
        Dim ms As New System.IO.MemoryStream
        _rptInfo.Rpt.ExportToPdf(ms)
        ' Rewinds the stream so readers start at the first PDF byte; after ExportToPdf the
        ' position is at the end, and a reader would get nothing.
        ms.Seek(0, System.IO.SeekOrigin.Begin)

        Return ms
    End Function


#End Region


    Public ReadOnly Property rptInfo() As IReportInfo(Of t)
        Get


            Return _rptInfo
        End Get
    End Property
    Public Overridable ReadOnly Property Getheader() As String
        Get
            Return Me.GetReportname
        End Get
    End Property
    ''' <summary>
    ''' The subject is the assembly name, a space, and then the report name.
    ''' </summary>
    Public Overridable ReadOnly Property EmailSubject As String Implements IReportmaker.EmailSubject
        Get
            Return My.Application.Info.AssemblyName & " " & GetReportname()
        End Get
    End Property
    ''' <summary>
    ''' The report name and a CRLF, followed by the period's from–to text only when ReportPeriods is
    ''' set.
    ''' </summary>
    Public Overridable ReadOnly Property EmailFooter As String Implements IReportmaker.EmailFooter
        Get
            Dim s = GetReportname() & vbCrLf

            If Me.ReportPeriods IsNot Nothing Then
                s &= Me.ReportPeriods.GetDateFromToString(True)
            End If



            Return s

        End Get
    End Property
    Public Overridable Function Getdatasource2() As Object Implements IReportmaker.Getdatasource2
        Return Nothing
    End Function
    Public Property WasBuilt As Boolean Implements IReportmaker.WasBuilt

    ''' <summary>
    ''' Order matters: the old report is disposed, a new one is created, Init runs once, then the
    ''' filter, the data sources and the labels are applied, and finally WasBuilt is set.
    ''' </summary>
    Public Overridable Sub BuildReport() Implements IReportmaker.BuildReport
        ' Disposes the previous report, so a report object obtained earlier from RPT must not be
        ' used after a rebuild.
        ClearAttachments()
        _rptInfo = GetNewRptInfo()
        _rptInfo.InitRpt()

        If (_wasIitialised = False) Then
            Me.Init()
            _wasIitialised = True
        End If

        ' An empty filter leaves the report's FilterString as InitRpt produced it.
        If (Filter <> "") Then
            _rptInfo.Rpt.FilterString = Filter
        End If
        _rptInfo.Datasource1 = Me.GetDatasource1()
        _rptInfo.Datasource2 = Me.Getdatasource2()

        SetDateTimeandOtherDetails(_rptInfo.Rpt)
        ' The header label is optional; when it is present, it gets Getheader, which defaults to
        ' the report name.
        If (_rptInfo.Header IsNot Nothing) Then
            _rptInfo.Header.Text = Getheader()
        End If

        WasBuilt = True
    End Sub


    ''' <summary>
    ''' Writes the period's from–to text into the DateTimeHeader label; with no ReportPeriods the
    ''' label keeps what InitRpt gave it.
    ''' </summary>
    Public Overridable Sub SetDateTimeandOtherDetails(rpt As t)

        If (Me.ReportPeriods IsNot Nothing) Then

            _rptInfo.DateTimeHeader.Text = Me.ReportPeriods.GetDateFromToString(True)

        End If
    End Sub

#Region "Emailing"

    ''' <summary>
    ''' Sends the report to a single user through ec, and sender errors come back in serr. On first
    ''' use, Init runs here, and BuildReport runs it again only if this instance was not yet
    ''' initialised.
    ''' </summary>
    Public Sub BuildEmailSend(user As CR.Emails.EmailCreator.IEmailUser, ec As CR.Emails.EmailCreator, ByRef serr As String) Implements IReportmaker.BuildEmailSend


        If (WasBuilt = False) Then
            Me.Init()
            Me.BuildReport()
        End If
        Dim m As New Reportmessage(Me)
        m.AddDestination(user)


        ec.Send(m, serr)
    End Sub
    ''' <summary>
    ''' Returns the message instead of sending it. List items that are not IEmailUser are skipped,
    ''' so an empty or mixed list gives a message with fewer destinations or none.
    ''' </summary>
    Public Function BuildReportGetMessage(userlist As IList) As ReportMaker(Of t).Reportmessage
        If (WasBuilt = False) Then
            Me.Init()
            Me.BuildReport()
        End If
        Dim m As New Reportmessage(Me)
        For Each us In userlist
            Dim user = TryCast(us, CR.Emails.EmailCreator.IEmailUser)
            If (user IsNot Nothing) Then
                m.AddDestination(user)
            End If
        Next
        Return m
    End Function

    ''' <summary>
    ''' Builds one message with a destination for each item that is an IEmailUser, then sends it
    ''' once through ec.Send, which reports failures through serr.
    ''' </summary>
    Public Sub BuildEmailSend(userlist As IList, ec As MivaLio.EmailsCreatorwitQueue, ByRef serr As String) Implements IReportmaker.BuildEmailSend

        If (WasBuilt = False) Then
            Me.Init()
            Me.BuildReport()
        End If
        Dim m As New Reportmessage(Me)
        For Each us In userlist
            Dim user = TryCast(us, CR.Emails.EmailCreator.IEmailUser)
            If (user IsNot Nothing) Then
                m.AddDestination(user)
            End If
        Next

        ec.Send(m, serr)

    End Sub


    ''' <summary>
    ''' Builds the same message as BuildEmailSend but hands it to ec.SendEmailAsync with Nothing as
    ''' the second argument.
    ''' </summary>
    Public Sub BuildEmailSendAsync(userlist As IList, ec As MivaLio.EmailsCreatorwitQueue, ByRef serr As String) Implements IReportmaker.BuildEmailSendAsync

        If (WasBuilt = False) Then
            Me.Init()
            Me.BuildReport()
            WasBuilt = True
        End If

        Dim m As New Reportmessage(Me)
        For Each us In userlist
            Dim user = TryCast(us, CR.Emails.EmailCreator.IEmailUser)
            If (user IsNot Nothing) Then
                m.AddDestination(user)
            End If
        Next

        ec.SendEmailAsync(m, Nothing)

    End Sub
    ''' <summary>
    ''' Always runs Init and BuildReport, even when WasBuilt is true, so the attachment reflects
    ''' current data. Every item becomes a destination without a type check, since t1 is constrained
    ''' to IEmailUser.
    ''' </summary>
    Public Function BuildGetReportMessage(Of t1 As {CR.Emails.EmailCreator.IEmailUser})(userlist As IList(Of t1)) As CR.Emails.EmailCreator.Message Implements IReportmaker.BuildGetReportMessage
        Me.Init()
        Me.BuildReport()

        Dim m As New Reportmessage(Me)
        For Each us In userlist
            Dim user As CR.Emails.EmailCreator.IEmailUser = us

            m.AddDestination(user)

        Next

        Return m
    End Function
#End Region
#Region "using of stream"
    ''' <summary>
    ''' Builds only when WasBuilt is false, then returns a new PDF stream from GetMemoryStream.
    ''' </summary>
    Public Function BuildandGetMemoryStream() As System.IO.MemoryStream Implements IReportmaker.BuildandGetMemoryStream

        If (WasBuilt = False) Then
            Me.Init()
            Me.BuildReport()

        End If
        Return Me.GetMemoryStream()
    End Function

    ''' <summary>
    ''' Wraps the PDF stream in StreamContent with content type application/pdf and a filePath
    ''' header holding the file name plus .pdf. Disposing the content also disposes the stream.
    ''' </summary>
    Public Function BuildHttpContent() As System.Net.Http.HttpContent Implements IReportmaker.BuildHttpContent
        Dim contentType = "application/pdf"
        Dim content As New System.Net.Http.StreamContent(BuildandGetMemoryStream())
        content.Headers.Add("filePath", getFileNameNoExtension() & ".pdf")
        content.Headers.ContentType = New System.Net.Http.Headers.MediaTypeHeaderValue(contentType)
        Return content
    End Function

#End Region

    ''' <summary>
    ''' Falls back to 1 January 1900 when there are no report periods; getFileNameNoExtension treats
    ''' that date as meaning no date.
    ''' </summary>
    Protected Overridable ReadOnly Property ReportStartDate As Date
        Get
            Dim startDate As Date
            If (Me.ReportPeriods IsNot Nothing) Then
                startDate = Me.ReportPeriods.ReportStartDate
            Else
                startDate = #1/1/1900#
            End If
            Return startDate
        End Get
    End Property

    ''' <summary>
    ''' With report name Sales and no periods, this gives Sales. With periods, it gives Sales, an
    ''' underscore, and the start date formatted by GetFiledateTimeFull.
    ''' </summary>
    Public Overridable Function getFileNameNoExtension() As String Implements IReportmaker.getFileNameNoExtension
        Dim fname As String
        If (ReportStartDate <> #1/1/1900#) Then
            fname = GetReportname() & "_" & CR.DateFMT.GetFiledateTimeFull(ReportStartDate)
        Else
            fname = GetReportname()
        End If
        Return fname
    End Function

    ''' <summary>
    ''' The base returns Nothing, so a maker that does not override CloneMe yields no copy.
    ''' </summary>
    Public Overridable Function CloneMe() As IReportmaker Implements IReportmaker.CloneMe
        Return Nothing
    End Function


    ''' <summary>
    ''' Attachment creator that turns the owning maker's report into a PDF mail attachment named
    ''' after the report and its start date.
    ''' </summary>
    Public Class ReportAttachmentCreator
        Implements CR.Emails.EmailCreator.IAttachmentCreator
        Private _repmaker As ReportMaker(Of t)

        Public Overridable ReadOnly Property Name As String Implements CR.Emails.EmailCreator.IAttachmentCreator.Name
            Get
                Return _repmaker.GetReportname
            End Get
        End Property

        Friend Sub New(repmaker As ReportMaker(Of t))
            _repmaker = repmaker
        End Sub
        ''' <summary>
        ''' A separate PDF export through the maker's rptInfo; CreateAttachment uses the maker's own
        ''' GetMemoryStream instead.
        ''' </summary>
        Public Overridable Function GetMemoryStream() As System.IO.MemoryStream

            Dim ms As New System.IO.MemoryStream
            _repmaker.rptInfo.Rpt.ExportToPdf(ms)
            ms.Seek(0, System.IO.SeekOrigin.Begin)

            Return ms
        End Function

        ''' <summary>
        ''' Builds the report if needed, exports it, and wraps the stream as name.pdf. Any exception
        ''' is caught, so the caller gets Nothing plus a text in serr instead of a throw.
        ''' </summary>
        Public Overridable Function CreateAttachment(ByRef serr As String) As System.Net.Mail.Attachment Implements CR.Emails.EmailCreator.IAttachmentCreator.CreateAttachment
            Dim att As System.Net.Mail.Attachment = Nothing
            Dim fname = ""
            Try
                If (_repmaker.WasBuilt = False) Then
                    _repmaker.Init()
                    _repmaker.BuildReport()
                End If
                Dim ms = _repmaker.GetMemoryStream()
                fname = _repmaker.getFileNameNoExtension()


                att = New Net.Mail.Attachment(ms, fname & ".pdf", "application/pdf")
            Catch ex As Exception
                ' fname is still empty when Init, BuildReport or the export fails, so serr then
                ' holds a leading space and the exception message.
                serr = fname & " " & ex.Message
            End Try
            Return att
        End Function
        ''' <summary>
        ''' Tests ReportPeriods directly rather than the 1900 fallback, so a period starting on 1
        ''' January 1900 still gets a date part here.
        ''' </summary>
        Protected Shared Function GetFilenamewithextension(_repmaker As ReportMaker(Of t)) As String
            Dim fname As String
            If (_repmaker.ReportPeriods IsNot Nothing) Then
                fname = _repmaker.GetReportname() & "_" & CR.DateFMT.GetFiledateTimeFull(_repmaker.ReportPeriods.ReportStartDate) & ".pdf"
            Else
                fname = _repmaker.GetReportname() & ".pdf"
            End If
            Return fname
        End Function

    End Class
    ''' <summary>
    ''' CSV attachment whose columns come from the report's detail table cells; the type parameter c
    ''' supplies the property descriptors that each cell is matched to through GetPD.
    ''' </summary>
    Public Class CSVCreatorUsingCellbinding(Of c)
        Inherits CSVAttachments.CSVAttachCreator
        Public Sub New(rmaker As IReportmaker)
            MyBase.New(rmaker)
        End Sub
        ''' <summary>
        ''' Nothing when the creator's maker is not a ReportMaker(Of t), or when its report info
        ''' does not implement IReportInfoWithColumns.
        ''' </summary>
        Protected ReadOnly Property IReportInfoWithCols() As IReportInfoWithColumns(Of t)
            Get
                Dim x = TryCast(Me._rptmaker, ReportMaker(Of t))
                If (x IsNot Nothing) Then
                    Return x.IReportInfoWithCols
                Else
                    Return Nothing
                End If
            End Get
        End Property
        ''' <summary>
        ''' The header line is the first page header row with every cell's text joined by commas,
        ''' ending in CRLF. Cells whose detail cell is hidden or unbound are left out, as in the data rows.
        ''' </summary>
        Public Overrides Function GetCSVcolumns(ByVal lst As System.Collections.IList) As String

            Dim irepinfo = IReportInfoWithCols
            If (irepinfo IsNot Nothing) Then

                Dim trow = irepinfo.PageHeaderTable

                If (trow IsNot Nothing) Then
                    Dim Row = trow.Rows(0) ' the Header Rown
                    Dim drow = irepinfo.DetailsTable.Rows(0)
                    Dim ptd = ComponentModel.TypeDescriptor.GetProperties(GetType(c))
                    Dim s = ""
                    Dim written As Integer = 0
                    For i = 0 To Row.Cells.Count - 1
                        ' Header cells past the end of the detail row have no data column, so they
                        ' are dropped to keep the header and data aligned.
                        If (i >= drow.Cells.Count) Then Continue For
                        Dim dc = DirectCast(drow.Cells(i), XtraReports.UI.XRTableCell)
                        If (dc.Visible = False OrElse dc.GetPD(ptd) Is Nothing) Then Continue For
                        ' Commas go only between written cells; for example, headers A, B and C
                        ' with B's detail cell hidden give A,C.
                        If (written > 0) Then
                            s &= ","
                        End If

                        s &= Row.Cells(i).Text
                        written += 1
                    Next
                    Return s & vbCrLf
                End If

            End If
            Return ""
        End Function
        ''' <summary>
        ''' Writes one CRLF-terminated line per item in lst, using the same visibility and GetPD
        ''' tests as GetCSVcolumns, in cell order. Each value is formatted by CSObject.GetValueCsv
        ''' with the cell's TextFormatString, and an empty lst gives an empty string.
        ''' </summary>
        Protected Overrides Function GetCSVDatastring(ByVal lst As IList) As String
            Dim irepinfo = IReportInfoWithCols
            If (irepinfo IsNot Nothing) Then
                Dim ptd = ComponentModel.TypeDescriptor.GetProperties(GetType(c))

                ' Only the first detail row is read, so a details table with several rows
                ' contributes just that one.
                Dim Row = irepinfo.DetailsTable.Rows(0)
                Dim s = ""
                For Each bo In lst

                    Dim counter As Integer = 0

                    For Each tc As XtraReports.UI.XRTableCell In Row.Cells

                        If (tc.Visible = True) Then
                            Dim prop = tc.GetPD(ptd)
                            If (prop IsNot Nothing) Then
                                If (counter > 0) Then
                                    s &= ","
                                End If

                                s &= CSObject.GetValueCsv(prop, bo, tc.TextFormatString)
                                counter = counter + 1
                            End If
                        End If
                    Next
                    s &= vbCrLf
                Next
                Return s
            End If

            Return ""
        End Function
        Public Overrides Function GetCSVString() As String
            Return MyBase.GetCSVString()


        End Function
    End Class

    ''' <summary>
    ''' Email message for one maker, carrying its attachment creators, subject and footer.
    ''' </summary>
    Public Class Reportmessage
        Inherits CR.Emails.EmailCreator.Message

        Protected _rpttmaker As ReportMaker(Of t)

        Public Sub New(rpttmaker As ReportMaker(Of t))
            _rpttmaker = rpttmaker
            ' The PDF attachment creator is always added; the CSV one is added only when
            ' GetCSVAttachmentCreator returns something, so an override returning Nothing drops
            ' the CSV.
            Me.AddAttachment(rpttmaker.GetReportattachmentCreator)
            Dim a = rpttmaker.GetCSVAttachmentCreator
            If (a IsNot Nothing) Then
                Me.AddAttachment(a)
            End If
            Me.Subject = rpttmaker.EmailSubject
            Me.Footer = rpttmaker.EmailFooter
        End Sub


    End Class
End Class
