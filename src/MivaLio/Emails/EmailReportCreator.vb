Imports CR.Emails.EmailCreator

Namespace Emails
    ''' <summary>
    ''' Queues report e-mails: the report's attachments, subject and footer go to every user given.
    ''' </summary>
    Public Class EmailReportCreator
        Inherits EmailsCreatorwitQueue

        ''' <summary>
        ''' Only builds the base creator with the given settings; the send queue comes from
        ''' EmailsCreatorwitQueue's constructor.
        ''' </summary>
        Public Sub New(settings As IEmailserverSettings)
            MyBase.New(settings)
        End Sub

        ''' <summary>
        ''' A report message; once sent, the report maker's attachments are cleared.
        ''' </summary>
        Public Class ReportEmailMessage
            Inherits Message

            Private _rmaker As IReportEmailMaker

            Public Sub New(rmaker As IReportEmailMaker)
                _rmaker = rmaker
                ' The report attachment is always added; the CSV attachment is added only when the
                ' maker returns one.
                AddAttachment(rmaker.GetReportattachmentCreator())
                Dim csv = rmaker.GetCSVAttachmentCreator()
                If csv IsNot Nothing Then AddAttachment(csv)
                Subject = rmaker.EmailSubject
                Footer = rmaker.EmailFooter
            End Sub

            Public Overrides Sub DisposeAttachments(mail As Net.Mail.MailMessage)
                MyBase.DisposeAttachments(mail)
                ' The base disposal runs first and the maker's ClearAttachments follows, so both
                ' this mail's attachments and the maker's are dealt with.
                _rmaker.ClearAttachments()
            End Sub
        End Class

        Public Sub BuildReportSendAsync(Of t As IEmailUser)(rmaker As IReportEmailMaker, users As IEnumerable(Of t), msgcd As IMessagesentCompleteDelegate)
            ' One message is built for all users, so each destination gets the same attachments
            ' and subject; with no users it is still queued, with no destinations.
            Dim msg As New ReportEmailMessage(rmaker)
            For Each usr In users
                msg.AddDestination(usr)
            Next
            ' Returns as soon as the message is queued; msgcd hears the outcome later, from the
            ' queue.
            SendEmailAsync(msg, msgcd)
        End Sub

        Public Sub SendmsgAsync(Of t As IEmailUser)(msg As Message, msgcd As IMessagesentCompleteDelegate)
            ' The message is queued as given, with nothing added here.
            SendEmailAsync(msg, msgcd)
        End Sub
    End Class
End Namespace
