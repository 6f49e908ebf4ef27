Imports System.Net
Imports CR.Emails

''' <summary>
''' Sends through the SMTP server the test run starts on 127.0.0.1 (Debian's python3-aiosmtpd, port
''' in BACKEND_SMTP_PORT, mailbox under BACKEND_SMTP_DIR).
''' </summary>
Public Class EmailTests
    ''' <summary>
    ''' A plain property bag. UserName and DecryptedPassword stay unset, and IsGmail stays False.
    ''' </summary>
    Private Class Settings
        Implements EmailCreator.IEmailserverSettings
        Public Property AddressFrom As String Implements EmailCreator.IEmailserverSettings.AddressFrom
        Public Property Hostname As String Implements EmailCreator.IEmailserverSettings.Hostname
        Public Property UserName As String Implements EmailCreator.IEmailserverSettings.UserName
        Public Property DecryptedPassword As String Implements EmailCreator.IEmailserverSettings.DecryptedPassword
        Public Property Port As Integer Implements EmailCreator.IEmailserverSettings.Port
        Public Property IsGmail As Boolean Implements EmailCreator.IEmailserverSettings.IsGmail
    End Class

    Private Class User
        Implements EmailCreator.IEmailUser
        Public Property EmailAddress As String Implements EmailCreator.IEmailUser.EmailAddress
        Public Property ShouldRecieveEmail As Boolean Implements EmailCreator.IEmailUser.ShouldRecieveEmail
    End Class

    ''' <summary>
    ''' Produces a fixed three-byte CSV named report.csv and never sets serr.
    ''' </summary>
    Private Class Csv
        Implements EmailCreator.IAttachmentCreator
        Public ReadOnly Property Name As String Implements EmailCreator.IAttachmentCreator.Name
            Get
                Return "csv"
            End Get
        End Property
        Public Function CreateAttachment(ByRef serr As String) As Mail.Attachment Implements EmailCreator.IAttachmentCreator.CreateAttachment
            Return New Mail.Attachment(New MemoryStream(System.Text.Encoding.ASCII.GetBytes("a,b")), "report.csv", "text/csv")
        End Function
    End Class

    <Fact>
    Public Sub EmailReachesTheSmtpServer()
        Dim port = CInt(Environment.GetEnvironmentVariable("BACKEND_SMTP_PORT"))
        ' The SMTP server writes each received message as a file in box/new under
        ' BACKEND_SMTP_DIR.
        Dim box = Path.Combine(Environment.GetEnvironmentVariable("BACKEND_SMTP_DIR"), "box", "new")
        ' A GUID in the subject picks this message out from others already in the shared mailbox.
        Dim subject = "Scheduled report " & Guid.NewGuid().ToString("N")
        Dim ec As New EmailCreator(New Settings With {.AddressFrom = "selteto@venue.test", .Hostname = "127.0.0.1", .Port = port})
        Dim m As New EmailCreator.Message With {.Subject = subject, .Footer = "see attached"}
        ' The second user has ShouldRecieveEmail False, and the assertion further down expects
        ' that address to be absent from the sent message.
        m.SetDestinationsFromUsers({New User With {.EmailAddress = "manager@venue.test", .ShouldRecieveEmail = True},
                                    New User With {.EmailAddress = "off@venue.test", .ShouldRecieveEmail = False}})
        m.AddAttachment(New Csv)
        Dim serr = ""
        ec.Send(m, serr)
        Assert.Equal("", serr)

        Dim txt = ""
        Dim until = Now.AddSeconds(10)
        ' Polls every 100 ms for up to 10 s, reading each file and keeping the first one whose
        ' text holds the subject. FirstOrDefault yields Nothing when no file matches, which is
        ' reset to "" so the loop goes on.
        Do While txt = "" AndAlso Now < until
            txt = If(Directory.Exists(box), Directory.GetFiles(box).Select(Function(f) File.ReadAllText(f)).FirstOrDefault(Function(t) t.Contains(subject)), "")
            If txt Is Nothing Then txt = ""
            Thread.Sleep(100)
        Loop
        Assert.Contains("To: manager@venue.test", txt)
        Assert.DoesNotContain("off@venue.test", txt)
        Assert.Contains("report.csv", txt)
    End Sub

    <Fact>
    Public Sub UnreachableServerGivesTheErrorBack()
        ' Nothing is expected to listen on port 1. Send must report the failure through serr,
        ' since an exception would fail the test before the assertion.
        Dim ec As New EmailCreator(New Settings With {.AddressFrom = "selteto@venue.test", .Hostname = "127.0.0.1", .Port = 1})
        Dim m As New EmailCreator.Message With {.Subject = "s"}
        m.AddDestination(New User With {.EmailAddress = "manager@venue.test"})
        Dim serr = ""
        ec.Send(m, serr)
        Assert.NotEqual("", serr)
    End Sub

End Class
