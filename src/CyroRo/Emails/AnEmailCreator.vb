' Queues outgoing emails so that sending happens on a background queue rather than in the caller.
' AnEmailCreator builds a Message: a plain header/footer message for a list of users, a
' Reportmessage for one user, or a Reportmessagewithclear for a list of users. It then hands the
' message to its EmailQue. The queue calls back into the creator's Send and logs any error text
' that comes back. Both creator classes are lazily created singletons that pass their logger on to
' the queue they own.
Imports NMPApp
Imports PSLogic.PSA
Imports DAL.OBJ
Imports MivaLio.Emails

Namespace Emails
    Public Class AnEmailCreator2
        Inherits MivaLio.Emails.EmailReportCreator
        Private Shared _inst As AnEmailCreator2

        Public Shared ReadOnly Property Inst As AnEmailCreator2
            Get
                ' The instance is created on the first read and reused after that, so every caller
                ' shares one queue.
                If _inst Is Nothing Then _inst = New AnEmailCreator2
                Return _inst
            End Get
        End Property
        Private _EmailQue As New MivaLio.EmailsCreatorwitQueue.EmailQue(Me)
        Private Sub New()
            MyBase.New(DAL.Serv.EmailSettingSv.Inst.GetOne)
        End Sub
        Public Overrides Property Logger As CR.Logging.ALogBase
            Get
                Return MyBase.Logger
            End Get
            Set(value As CR.Logging.ALogBase)
                ' The logger is passed on to the queue so that messages sent later from the queue
                ' log to the same place.
                MyBase.Logger = value
                _EmailQue.Logger = value
            End Set
        End Property
    End Class
    Public Class AnEmailCreator
        Inherits CR.Emails.EmailCreator
        Private Shared _inst As AnEmailCreator

        Public Shared ReadOnly Property Inst As AnEmailCreator
            Get
                If _inst Is Nothing Then _inst = New AnEmailCreator
                Return _inst
            End Get
        End Property
        Public Overrides Property Logger As CR.Logging.ALogBase
            Get
                Return MyBase.Logger
            End Get
            Set(value As CR.Logging.ALogBase)
                MyBase.Logger = value
                _EmailQue.Logger = value
            End Set
        End Property
        Private _EmailQue As New EmailQue(Me)
        Private Sub New()
            MyBase.New(DAL.Serv.EmailSettingSv.Inst.GetOne)
        End Sub

        ''' <summary>
        ''' Callers get no error through serr; send failures are logged by the queue when the
        ''' message is actually sent.
        ''' </summary>
        Public Sub SendHeaderFooter(hf As HeaderFooter, lst As List(Of AnUser), ByRef serr As String)
            ' With an empty list nothing is queued at all.
            If lst.Count > 0 Then
                Dim zMessage As New Message()
                zMessage.SetDestinationsFromUsers(Of AnUser)(lst)
                zMessage.Subject = hf.Subject
                ' The header/footer body is sent as the message's Footer, not as a separate body.
                zMessage.Footer = hf.Body
                _EmailQue.Addmessage(zMessage)
            End If
        End Sub
        Public Sub SendReportmessage(rpttmaker As IReportEmailMaker, user As AnUser, ByRef serr As String)
            Dim zMessage As New Reportmessage(rpttmaker)
            zMessage.AddDestination(user)
            _EmailQue.Addmessage(zMessage)
        End Sub
        ''' <summary>
        ''' The list form uses Reportmessagewithclear, which clears the maker's attachments once the
        ''' mail's attachments are disposed; the single-user form does not.
        ''' </summary>
        Public Sub SendReportmessage(rpttmaker As IReportEmailMaker, lst As List(Of AnUser), ByRef serr As String)
            Dim zMessage As New Reportmessagewithclear(rpttmaker)
            zMessage.SetDestinationsFromUsers(Of AnUser)(lst)
            _EmailQue.Addmessage(zMessage)
        End Sub
        Public Class Reportmessage
            Inherits Message
            Protected _rpttmaker As IReportEmailMaker
            Public Sub New(rpttmaker As IReportEmailMaker)
                _rpttmaker = rpttmaker
                ' The report attachment is always added, and the CSV attachment only when the
                ' maker returns one.
                AddAttachment(rpttmaker.GetReportattachmentCreator())
                Dim attach = rpttmaker.GetCSVAttachmentCreator()
                If attach IsNot Nothing Then
                    AddAttachment(attach)
                End If

                MyBase.Subject = rpttmaker.EmailSubject
                MyBase.Footer = rpttmaker.EmailFooter
            End Sub

        End Class
        Public Class Reportmessagewithclear
            Inherits Reportmessage
            Public Sub New(rpttmaker As IReportEmailMaker)
                MyBase.New(rpttmaker)
            End Sub

            Public Overrides Sub DisposeAttachments(mail As Net.Mail.MailMessage)
                ' Base disposal runs first, so the maker's attachments are cleared only after the
                ' mail has released them.
                MyBase.DisposeAttachments(mail)
                _rpttmaker.ClearAttachments()
            End Sub

        End Class
        Public Class EmailQue
            Inherits MivaLio.ThreadQueue.AutoStartStopQueue(Of CR.Emails.EmailCreator.Message)
            Private _parent As AnEmailCreator
            Public Sub New(parent As AnEmailCreator)
                ' Points the inherited _del at SendEmail, so SendEmail is the handler the queue
                ' holds for each message.
                _del = New Action(Of CR.Emails.EmailCreator.Message)(AddressOf SendEmail)
                _parent = parent
            End Sub
            Public Sub Addmessage(msg As CR.Emails.EmailCreator.Message)
                MyBase.AddToQue(msg)
            End Sub
            Friend Sub SendEmail(msg As CR.Emails.EmailCreator.Message)
                ' serr starts empty, so any text Send leaves in it counts as a failure and is
                ' written with LogAlways.
                Dim serr As String = ""
                _parent.Send(msg, serr)
                If serr <> "" Then
                    _parent.LogAlways(serr)
                End If
            End Sub
        End Class
    End Class
End Namespace
