Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets
Imports ValraNia

''' <summary>What the user types into an edit form's boxes and its toolbar boxes is what the screen's Save and Test use.</summary>
<Collection("Back office")>
Public Class TypedValueTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>Types text as the user does: into a box the screen shows with room for a few characters.</summary>
    Private Shared Sub Type(box As Control, text As String)
        Assert.True(box.Visible AndAlso box.Width >= TextRenderer.MeasureText(Left(text, 4), box.Font).Width, "a box is too narrow to type " & text & " into")
        box.Focus()
        box.Text = text
    End Sub

    ''' <summary>The text box of an editor of the form (the text part of a number box).</summary>
    Private Shared Function Box(frm As Control, editor As String) As Control
        Dim c = frm.Controls.Find(editor, True).Single()
        Do While Not TypeOf c Is TextBoxBase
            c = c.Controls.Cast(Of Control)().Last()
        Loop
        Return c
    End Function

    ''' <summary>The toolbar box that follows the caption shown on the form's toolbar.</summary>
    Private Shared Function ToolBox(frm As Control, caption As String) As Control
        Dim lbl = Ui.Item(frm, caption)
        Return DirectCast(lbl.Owner.Items(lbl.Owner.Items.IndexOf(lbl) + 1), ToolStripControlHost).Control
    End Function

    ''' <summary>Settings: an address typed and saved at once (the box still focused) is the one in the registry.</summary>
    <Fact>
    Public Sub SettingTypedAndSavedAtOnceIsInTheRegistry()
        Dim snap = SettingsScreensTests.Snapshot("SOFTWARE\ValraNia"), ip = "127.0.0." & New Random().Next(2, 250)
        Try
            Using frm As New frmSettings
                frm.Show()
                Type(Box(frm, "IPAddressTextEdit"), ip)
                Ui.Click(frm, "Save")
            End Using
            Assert.Equal(ip, New NMPApp.AmRegistry().IPAddress)
        Finally
            SettingsScreensTests.Restore("SOFTWARE\ValraNia", snap)
        End Try
    End Sub

    ''' <summary>
    ''' Output Connections ▸ Add SMS Connection: the gateway port and SMS port typed, then another field clicked, are
    ''' what Test sends through (to a gateway played here) and what Save stores.
    ''' </summary>
    <Fact>
    Public Sub SmsTestWithTypedPortsReachesTheGateway()
        Dim gw As New TcpListener(IPAddress.Loopback, 0)
        gw.Start()
        Dim port = CType(gw.LocalEndpoint, IPEndPoint).Port, name = "sms" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim command = Task.Run(Function()
                                   Using cl = gw.AcceptTcpClient(), rd As New IO.StreamReader(cl.GetStream()), wr As New IO.StreamWriter(cl.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                                       Dim block = ""
                                       Do
                                           Dim line = rd.ReadLine()
                                           If line Is Nothing Then Return Nothing
                                           If line <> "" Then block &= line & vbLf : Continue Do
                                           If block.Contains("Action: Login") Then wr.Write("Response: Success" & vbCrLf & vbCrLf)
                                           If block.Contains("Action: smscommand") Then
                                               wr.Write("Event: UpdateSMS" & vbCrLf & "ID: 1" & vbCrLf & "Status: 1" & vbCrLf & vbCrLf)
                                               Return block
                                           End If
                                           block = ""
                                       Loop
                                   End Using
                               End Function)
        Try
            Using frm As New frmOutputConnections
                frm.Show()
                Ui.OnDialog(Of frmNeogateSettings)(Sub(dlg)
                                                       Type(Box(dlg, "ConnectionNameTextEdit"), name)
                                                       Type(Box(dlg, "IPAddressTextEdit"), "127.0.0.1")
                                                       Type(Box(dlg, "RemotePortSpinEdit"), CStr(port))
                                                       Type(Box(dlg, "SMSPortNoSpinEdit"), "1")
                                                       Box(dlg, "UserIdTextEdit").Focus()
                                                       Type(ToolBox(dlg, "BarEditItem1"), "hello")
                                                       Type(ToolBox(dlg, "SMS Number"), "0400111222")
                                                       Ui.Click(dlg, "Test")
                                                       Ui.Click(dlg, "Save")
                                                   End Sub)
                Ui.Click(frm, "AddLinkEgm SMS Connection")
            End Using
            Assert.True(command.Wait(10000), "the test send did not reach the gateway")
            Assert.Contains("command: gsm send sms 2 0400111222 ""hello""", command.Result)
            Assert.Equal(port, CInt(Db.Scalar("SELECT RemotePort FROM NeogateSettings WHERE ConnectionName = @n", New SqlParameter("@n", name))))
        Finally
            gw.Stop()
        End Try
    End Sub

    ''' <summary>E-mail Settings: Test Email sends to the address typed in the toolbar box, through the server typed on the form.</summary>
    <Fact>
    Public Sub TestEmailGoesToTheTypedAddress()
        Dim addr = "t" & Guid.NewGuid().ToString("N").Substring(0, 8) & "@venue.test"
        Dim mailbox = IO.Path.Combine(Environment.GetEnvironmentVariable("BACKEND_SMTP_DIR"), "box", "new")
        Using frm As New frmEmailSettings
            frm.Show()
            Type(Box(frm, "AddressFromTextEdit"), "office@venue.test")
            Type(Box(frm, "HostnameTextEdit"), "127.0.0.1")
            Type(Box(frm, "PortTextEdit"), Environment.GetEnvironmentVariable("BACKEND_SMTP_PORT"))
            Type(ToolBox(frm, "Test Email Address"), addr)
            Ui.OnDialog(Of Form)(Sub(msg) msg.Close())
            Ui.Click(frm, "Test Email")
        End Using
        Dim mails = IO.Directory.GetFiles(mailbox).Select(Function(f) IO.File.ReadAllText(f)).Where(Function(t) t.Contains(addr)).ToArray()
        Assert.Single(mails)
        Assert.Contains("Subject: Test email from Test Site", mails(0))
    End Sub
End Class
