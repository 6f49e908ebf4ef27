Namespace Emails
Public Interface IReportmaker
    ''' <summary>
    '''     Property ReportCreator is assignable and creator itself creates report
    '''     Ex property as follows :
    '''     DailybrkEmailCreator.DailyBrkRowsAs = GetDailyfeeAttachmentCreator()
    '''     Property DailybrkEmailCreator automatically calls this member to create attachment
    '''     note if it is more than one attachment do with different funcs and assign them
    ''' </summary>
    '''     note it is not builder pattern because mail repor should deliver before building
    Function GetReportattachmentCreator As CR.Emails.EmailCreator.IAttachmentCreator
    ''' <summary>
    ''' The CSV export has its own creator, separate from the report one, so each becomes a separate
    ''' attachment.
    ''' </summary>
    Function GetCSVAttachmentCreator As CR.Emails.EmailCreator.IAttachmentCreator
    ReadOnly Property EmailSubject As String
    ReadOnly Property EmailFooter As String
    Sub ClearAttachments()
    ''' <summary>
    ''' Unlike subject and footer, this is settable, so callers choose the dates the report covers.
    ''' </summary>
    Property ReportPeriods As DateTimes.ReportDates

End Interface
End Namespace
