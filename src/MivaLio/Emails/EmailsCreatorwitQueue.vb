Imports CR.Emails.EmailCreator

''' <summary>
''' An e-mail creator that sends on a queue of its own, so callers do not wait for the server. Each
''' queued message may carry a delegate that is told the outcome ("" when sent).
''' </summary>
Public Class EmailsCreatorwitQueue
    Inherits CR.Emails.EmailCreator

    ''' <summary>
    ''' replyobject is the caller's own value from ReplyObject, handed back unchanged so the
    ''' callback can tell which send finished.
    ''' </summary>
    Public Delegate Sub Onsend(serr As String, replyobject As Object)

    Public Interface IMessagesentCompleteDelegate
        ReadOnly Property OnSendDelegate As Onsend
        Property ReplyObject As Object
    End Interface

    ''' <summary>
    ''' Pairs a callback with the object it should get back; either may be Nothing.
    ''' </summary>
    Public Class MessagesentCompleteDelegate
        Implements IMessagesentCompleteDelegate

        Private _del As Onsend

        Public Sub New(del As Onsend, replyobject As Object)
            _del = del
            Me.ReplyObject = replyobject
        End Sub

        Public ReadOnly Property OnSendDelegate As Onsend Implements IMessagesentCompleteDelegate.OnSendDelegate
            Get
                Return _del
            End Get
        End Property

        Public Property ReplyObject As Object Implements IMessagesentCompleteDelegate.ReplyObject
    End Class

    Public Class EmailQue
        Inherits ThreadQueue.AutoStartStopQueue(Of Msgwithdelegate)

        Private _parent As EmailsCreatorwitQueue

        Public Sub New(parent As EmailsCreatorwitQueue)
            ' SendEmail is assigned to the base queue's _del, as the work done for each queued
            ' item.
            _del = AddressOf SendEmail
            _parent = parent
        End Sub

        Public Sub Addmessage(msg As Message, msgcd As IMessagesentCompleteDelegate)
            ' Message and delegate are wrapped together so the callback is matched to its own
            ' message when sent.
            AddToQue(New Msgwithdelegate(msg, msgcd))
        End Sub

        Private Sub SendEmail(mq As Msgwithdelegate)
            Dim serr As String = ""
            ' Send runs on the parent creator; a failure comes back as text in serr, which
            ' otherwise stays "".
            _parent.Send(mq.Message, serr)
            ' A failure is logged whether or not a delegate exists, and the delegate then gets the
            ' same text.
            If serr <> "" Then LogAlways(serr)
            mq.RunsendDelegate(serr)
        End Sub

        Public Class Msgwithdelegate
            Private _msgcd As IMessagesentCompleteDelegate

            Public ReadOnly Property Message As Message

            Public Sub New(msg As Message, msgcd As IMessagesentCompleteDelegate)
                Message = msg
                _msgcd = msgcd
            End Sub

            ''' <summary>
            ''' Tells the message's delegate, if any, the outcome of the send.
            ''' </summary>
            Public Sub RunsendDelegate(serr As String)
                ' With no holder or no delegate the outcome is only logged.
                If _msgcd IsNot Nothing AndAlso _msgcd.OnSendDelegate IsNot Nothing Then
                    _msgcd.OnSendDelegate.Invoke(serr, _msgcd.ReplyObject)
                End If
            End Sub
        End Class
    End Class

    Private _que As EmailQue

    Public Sub New(settings As IEmailserverSettings)
        MyBase.New(settings)
        ' The queue holds this creator so its sends go through this creator's Send.
        _que = New EmailQue(Me)
    End Sub

    Public Overrides Property Logger As CR.Logging.ALogBase
        Get
            Return MyBase.Logger
        End Get
        Set(value As CR.Logging.ALogBase)
            MyBase.Logger = value
            ' The queue gets the same logger, so send failures are logged where the creator logs.
            _que.Logger = value
        End Set
    End Property

    Public Sub SendEmailAsync(msg As Message, msgcd As IMessagesentCompleteDelegate)
        ' Returns at once; the send happens later on the queue.
        _que.Addmessage(msg, msgcd)
    End Sub
End Class
