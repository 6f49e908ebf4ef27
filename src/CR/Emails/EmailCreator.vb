Imports System.Net
Imports System.Net.Mail
Imports CR.Logging

Namespace Emails

    ''' <summary>
    ''' Sends messages through the SMTP server its settings give (System.Net.Mail).
    ''' </summary>
    Public Class EmailCreator
        Inherits LoggingClass

        ''' <summary>
        ''' The mail server and the sender's address and login.
        ''' </summary>
        Public Interface IEmailserverSettings
            Property AddressFrom As String
            Property Hostname As String
            Property UserName As String
            Property DecryptedPassword As String
            Property Port As Integer
            ''' <summary>
            ''' The server wants an encrypted (STARTTLS) connection, as Gmail does.
            ''' </summary>
            Property IsGmail As Boolean
        End Interface

        Public Interface IEmailUser
            Property EmailAddress As String
            Property ShouldRecieveEmail As Boolean
        End Interface

        Public Interface IEmailUserwithID
            Inherits IEmailUser
            Property UserId As String
        End Interface

        ''' <summary>
        ''' Makes one attachment of a message.
        ''' </summary>
        Public Interface IAttachmentCreator
            ReadOnly Property Name As String
            ''' <summary>
            ''' The attachment, or Nothing with serr telling why.
            ''' </summary>
            Function CreateAttachment(ByRef serr As String) As Attachment
        End Interface

        Public Interface IAttachmentCreatorwithfilename
            Inherits IAttachmentCreator
            Function GetFilename() As String
        End Interface

        ''' <summary>
        ''' The addresses, subject, text (Footer) and attachments of one e-mail.
        ''' </summary>
        Public Class Message
            Private ReadOnly _destinations As New List(Of String)
            Private ReadOnly _attachments As New List(Of IAttachmentCreator)

            Public Property Subject As String = ""
            Public Property Footer As String = ""

            Friend ReadOnly Property Destinations As List(Of String)
                Get
                    Return _destinations
                End Get
            End Property

            Public Sub AddDestination(user As IEmailUser)
                If user IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(user.EmailAddress) Then _destinations.Add(user.EmailAddress)
            End Sub

            ''' <summary>
            ''' Sends to each user who should receive e-mail.
            ''' </summary>
            Public Sub SetDestinationsFromUsers(Of t As IEmailUser)(users As IEnumerable(Of t))
                _destinations.Clear()
                For Each u In users
                    If u.ShouldRecieveEmail Then AddDestination(u)
                Next
            End Sub

            Public Sub AddAttachment(ac As IAttachmentCreator)
                If ac IsNot Nothing Then _attachments.Add(ac)
            End Sub

            Friend ReadOnly Property AttachmentCreators As List(Of IAttachmentCreator)
                Get
                    Return _attachments
                End Get
            End Property

            ''' <summary>
            ''' Frees the attachments once the mail is sent (or failed).
            ''' </summary>
            Public Overridable Sub DisposeAttachments(mail As MailMessage)
                For Each a In mail.Attachments
                    a.Dispose()
                Next
            End Sub
        End Class

        Private _settings As IEmailserverSettings

        Public Sub New(settings As IEmailserverSettings)
            _settings = settings
        End Sub

        ''' <summary>
        ''' The server settings later sends use (a settings screen tests its unsaved settings so).
        ''' </summary>
        Public Sub SetSettings(settings As IEmailserverSettings)
            _settings = settings
        End Sub

        ''' <summary>
        ''' Sends a test message from sitename to address now: True when it went, else serr tells why.
        ''' </summary>
        Public Function SendTest(sitename As String, address As String, ByRef serr As String, sfooter As String) As Boolean
            Dim msg As New Message With {.Subject = "Test email from " & sitename, .Footer = sfooter}
            If Not String.IsNullOrWhiteSpace(address) Then msg.Destinations.Add(address)
            serr = ""
            Send(msg, serr)
            Return serr = ""
        End Function

        ''' <summary>
        ''' Sends the message now. On failure serr tells why and the error is logged.
        ''' </summary>
        Public Sub Send(msg As Message, ByRef serr As String)
            If _settings Is Nothing Then
                serr = "no email settings"
                Return
            End If
            If msg.Destinations.Count = 0 Then
                serr = "no email address to send " & msg.Subject & " to"
                Return
            End If
            Using mail As New MailMessage()
                Try
                    mail.From = New MailAddress(_settings.AddressFrom)
                    For Each d In msg.Destinations
                        mail.To.Add(d)
                    Next
                    mail.Subject = msg.Subject
                    mail.Body = msg.Footer
                    For Each ac In msg.AttachmentCreators
                        Dim aerr As String = ""
                        Dim a = ac.CreateAttachment(aerr)
                        If a IsNot Nothing Then
                            mail.Attachments.Add(a)
                        ElseIf aerr <> "" Then
                            LogAlways("email attachment " & ac.Name & " " & aerr)
                        End If
                    Next
                    Using smtp As New SmtpClient(_settings.Hostname, _settings.Port)
                        smtp.EnableSsl = _settings.IsGmail
                        If Not String.IsNullOrEmpty(_settings.UserName) Then
                            smtp.Credentials = New NetworkCredential(_settings.UserName, _settings.DecryptedPassword)
                        End If
                        smtp.Send(mail)
                    End Using
                    LogInDebug("email sent " & msg.Subject & " to " & String.Join(";", msg.Destinations))
                Catch ex As Exception
                    serr = "email " & msg.Subject & " not sent: " & ex.Message
                    LogException("email " & msg.Subject, ex)
                Finally
                    msg.DisposeAttachments(mail)
                End Try
            End Using
        End Sub
    End Class

End Namespace
