' Builds outgoing emails (header/footer notices and report emails) and hands each one to an
' EmailQue, whose worker delegate passes it to the base EmailCreator's Send and logs any error
' text returned. A single shared instance is created lazily from the settings returned by
' EmailSettingSv. Setting Logger also sets it on the queue, so both use the same log. Report
' messages take their attachments, subject and footer from the report maker. The clearing variant
' also asks the maker to clear its attachments once the mail's attachments have been disposed.
Imports System.Net.Mail
Imports CR.Emails
Imports CR.Emails.EmailCreator
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports PSLogic.PSA
Imports SQLLib
Imports MivaLio.ThreadQueue

Namespace Emails
Public Class AnEmailCreator
    Inherits CR.Emails.EmailCreator
    Private Shared _inst As AnEmailCreator
    Public Shared ReadOnly Property Inst As AnEmailCreator
        Get
            ' First access creates the shared instance, and the private constructor loads the
            ' email settings at that point.
            If _inst Is Nothing Then
                _inst = New AnEmailCreator
            End If
            Return _inst
        End Get
    End Property


    ''' <summary>
    ''' The queue is given this creator as its parent, so every queued message is sent through this
    ''' instance's Send and errors are logged through its LogAlways.
    ''' </summary>
    Dim _EmailQue As EmailQue = New EmailQue(Me)
    Public Overrides Property Logger As CR.Logging.ALogBase
        Get
            Return MyBase.Logger
        End Get
        Set(value As CR.Logging.ALogBase)
            MyBase.Logger = value
            ' The queue receives the same logger, so its own logging goes to the same place as the
            ' creator's.
            _EmailQue.Logger = value
        End Set
    End Property

    Private Sub New()
        MyBase.New(DAL.Serv.EmailSettingSv.Inst.GetOne())
    End Sub

    Public Sub SendHeaderFooter(hf As HeaderFooter, lst As List(Of AnUser), ByRef serr As String)
        ' An empty list queues nothing. Otherwise the header/footer body is used as the message
        ' footer.
        If lst.Count > 0 Then
            Dim msg As New Message
            msg.SetDestinationsFromUsers(Of AnUser)(lst)
            msg.Subject = hf.Subject
            msg.Footer = hf.Body
            _EmailQue.Addmessage(msg)
        End If

    End Sub
    Public Sub SendReportmessage(rpttmaker As MivaLio.Emails.IReportEmailMaker, user As AnUser, ByRef serr As String)
        ' A single recipient gets a plain Reportmessage, so the maker's attachments are not
        ' cleared after sending. The list overload below uses the clearing variant.
        Dim msg As New Reportmessage(rpttmaker)
        msg.AddDestination(user)
        _EmailQue.Addmessage(msg)
    End Sub
    Public Sub SendReportmessage(rpttmaker As MivaLio.Emails.IReportEmailMaker, lst As List(Of AnUser), ByRef serr As String)
        Dim msg As New Reportmessagewithclear(rpttmaker)
        msg.SetDestinationsFromUsers(Of AnUser)(lst)
        _EmailQue.Addmessage(msg)
    End Sub

    Public Class Reportmessage
        Inherits Message
        Protected _rpttmaker As MivaLio.Emails.IReportEmailMaker
        Public Sub New(rpttmaker As MivaLio.Emails.IReportEmailMaker)
            _rpttmaker = rpttmaker
            ' The report attachment is always added. The CSV attachment is added only when the
            ' maker returns one.
            AddAttachment(rpttmaker.GetReportattachmentCreator())
            Dim csv = rpttmaker.GetCSVAttachmentCreator()
            If csv IsNot Nothing Then
                AddAttachment(csv)
            End If

            Subject = rpttmaker.EmailSubject
            Footer = rpttmaker.EmailFooter


        End Sub
    End Class

    Public Class Reportmessagewithclear
        Inherits Reportmessage
        Public Sub New(rpttmaker As MivaLio.Emails.IReportEmailMaker)
            MyBase.New(rpttmaker)
        End Sub

        Public Overrides Sub DisposeAttachments(mail As MailMessage)
            ' The base disposal runs first, so the mail's attachments are released before the
            ' maker clears its own.
            MyBase.DisposeAttachments(mail)
            _rpttmaker.ClearAttachments()
        End Sub

    End Class

    Public Class EmailQue
        Inherits AutoStartStopQueue(Of Message)
        Private _parent As AnEmailCreator
        Public Sub New(parent As AnEmailCreator)
            ' Points the base queue's delegate at SendEmail, so each message taken from the queue
            ' is sent through the parent.
            _del = AddressOf SendEmail
            _parent = parent
        End Sub
        Public Sub Addmessage(msg As Message)
            AddToQue(msg)
        End Sub

        ''' <summary>
        ''' Send reports failure as text in serr rather than by throwing. Only non-empty text is
        ''' logged.
        ''' </summary>
        Friend Sub SendEmail(msg As Message)
            Dim serr As String = ""
            _parent.Send(msg, serr)
            If serr <> "" Then
                _parent.LogAlways(serr)
            End If
        End Sub


    End Class
End Class


End Namespace
