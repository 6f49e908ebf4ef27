' Declares what a report email source supplies: creators for a report attachment and a CSV
' attachment, subject and footer text, a way to clear attachments, and settable report periods.
Imports CR.Logging
Imports CR.Emails
Imports MivaLio.DateTimes
Imports MivaLio.Emails

Namespace Emails
    Public Interface IReportEmailMaker
        Function GetReportattachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator
        Function GetCSVAttachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator
        ReadOnly Property EmailSubject As String
        ReadOnly Property EmailFooter As String
        Sub ClearAttachments()
        Property ReportPeriods As ReportDates

    End Interface
End Namespace
