' Defines the abstract base that report makers derive from to supply a built report, its dates and
' email attachments. Two nested creators wrap content as mail attachments: one exports an
' XtraReport to PDF in memory, the other turns CSV text into a CSV file. Each CreateAttachment
' catches its own errors, writes a message to the ByRef serr and returns Nothing, so callers must
' check the result. EmailSubject falls back to Header, which is empty unless a derived maker
' overrides it.
Imports MivaLio.Emails
Imports CR.DateFMT

Public MustInherit Class ReportMakerBase
    Implements MivaLio.Emails.IReportEmailMaker, IReportMakerBase

    Public MustOverride Sub BuildReport() Implements IReportMakerBase.BuildReport
    Public MustOverride ReadOnly Property Rpt As DevExpress.XtraReports.UI.XtraReport Implements IReportMakerBase.Rpt
    ''' <summary>The report's title; EmailSubject returns it unless a maker overrides that.</summary>
    Public Overridable ReadOnly Property Header As String Implements IReportMakerBase.Header
        Get
            Return ""
        End Get
    End Property
    Public MustOverride Function GetReportattachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator Implements MivaLio.Emails.IReportEmailMaker.GetReportattachmentCreator
    Public MustOverride Function GetCSVAttachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator Implements MivaLio.Emails.IReportEmailMaker.GetCSVAttachmentCreator
    Public MustOverride Property ReportPeriods() As MivaLio.DateTimes.ReportDates Implements MivaLio.Emails.IReportEmailMaker.ReportPeriods
    Public MustOverride Sub ClearAttachments() Implements MivaLio.Emails.IReportEmailMaker.ClearAttachments

    ''' <summary>
    ''' Exports the report again on every CreateAttachment call, so each attachment reflects the
    ''' report's state at that moment.
    ''' </summary>
    Public Class ReportAttachmentCreator
        Implements CR.Emails.EmailCreator.IAttachmentCreator

        Private _rep As DevExpress.XtraReports.UI.XtraReport
        Private _reportFileName As String

        ''' <summary>
        ''' Friend, so only code in this assembly can construct it.
        ''' </summary>
        Friend Sub New(rep As DevExpress.XtraReports.UI.XtraReport, ByVal reportFileName As String)
            _rep = rep
            _reportFileName = reportFileName
        End Sub

        ''' <summary>
        ''' Used only for the attachment's file name; Name reads the field directly, so an override
        ''' changes the attached name but not Name.
        ''' </summary>
        Protected Overridable Function GetReportname() As String
            Return _reportFileName
        End Function

        Public ReadOnly Property Name As String Implements CR.Emails.EmailCreator.IAttachmentCreator.Name
            Get
                Return _reportFileName
            End Get
        End Property

        Public Function GetMemoryStream() As IO.MemoryStream
            Try
                Dim m As New IO.MemoryStream
                _rep.ExportToPdf(m)
                ' Rewinds after the export so the Attachment reads the PDF from its first byte.
                m.Seek(0, IO.SeekOrigin.Begin)
                Return m
            Catch ex As Exception
                Throw
            End Try
            ' Not reached; a failed export is rethrown to the caller with its original error.
            Return Nothing
        End Function

        Public Function CreateAttachment(ByRef serr As String) As System.Net.Mail.Attachment Implements CR.Emails.EmailCreator.IAttachmentCreator.CreateAttachment
            Dim attachment As System.Net.Mail.Attachment = Nothing
            Try
                Dim m As IO.MemoryStream = GetMemoryStream()
                Dim rname = GetReportname()
                ' EndsWith here is case-sensitive, so "Sales.PDF" becomes "Sales.PDF.pdf".
                If Not rname.EndsWith(".pdf") Then
                    rname += ".pdf"
                End If
                attachment = New System.Net.Mail.Attachment(m, rname, "application/pdf")
            Catch ex As Exception
                ' serr is assigned only on failure; on success it keeps whatever the caller passed
                ' in.
                serr = _reportFileName & " " & ex.Message
            End Try
            Return attachment
        End Function
    End Class

    Public Class CSVAttachmentCreator
        Implements CR.Emails.EmailCreator.IAttachmentCreator

        Private _info As CsvInfo
        Public Sub New(info As CsvInfo)
            _info = info
            ' CsvInfo is a class, so this fills in the caller's own object with the current time.
            If _info.Filedate = DATENOTSET Then
                _info.Filedate = Now
            End If
        End Sub
        Protected Overridable Function GetFilenamewithextension() As String
            ' The attached file name is the short name plus the formatted date plus ".csv", while
            ' Name returns only the short name.
            Return _info.Fileshortname & GetFiledateTimeFull(_info.Filedate) & ".csv"
        End Function

        Public ReadOnly Property Name As String Implements CR.Emails.EmailCreator.IAttachmentCreator.Name
            Get
                Return _info.Fileshortname
            End Get
        End Property

        Public Function CreateAttachment(ByRef serr As String) As System.Net.Mail.Attachment Implements CR.Emails.EmailCreator.IAttachmentCreator.CreateAttachment
            Dim attachment As System.Net.Mail.Attachment = Nothing
            Try
                Dim b = New CR.Bytes.ByteAppender(_info.Csv)
                ' The stream wraps the converted bytes directly.
                Dim m As New IO.MemoryStream(b.Buff)
                m.Seek(0, IO.SeekOrigin.Begin)
                attachment = New System.Net.Mail.Attachment(m, GetFilenamewithextension(), "application/csv")
            Catch ex As Exception
                ' This message carries no file name, unlike the PDF creator's, which starts with
                ' the report file name.
                serr = "CreateAttachment csv" & ex.Message
            End Try
            Return attachment
        End Function

    End Class

    ''' <summary>
    ''' Plain holder for the CSV text, the base file name and the date stamped into it.
    ''' </summary>
    Public Class CsvInfo
        Public Csv As String
        Public Fileshortname As String
        Public Filedate As Date
    End Class
    ''' <summary>
    ''' With the base Header this is empty, so a maker must override Header or this property to get
    ''' a subject.
    ''' </summary>
    Public Overridable ReadOnly Property EmailSubject() As String Implements MivaLio.Emails.IReportEmailMaker.EmailSubject
        Get
            Return Header
        End Get
    End Property

    Public Overridable ReadOnly Property EmailFooter() As String Implements MivaLio.Emails.IReportEmailMaker.EmailFooter
        Get
            Return ""
        End Get
    End Property

End Class
