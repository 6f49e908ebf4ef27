Imports System.Data.SqlClient
Imports ValraNia

''' <summary>Settings screens save what the user enters where the service and the login read it.</summary>
<Collection("Back office")>
Public Class SettingsEditTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private Shared Function NewName(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>
    ''' Input Connections: Add, then Edit opens frmInputConnectionEdit; the name and port typed there are saved as an
    ''' input connection that the service's reader (AMConnectionSv.GetConnections) finds.
    ''' </summary>
    <Fact>
    Public Sub InputConnectionAddedAndEditedIsReadByTheService()
        Dim name = NewName("in"), port = 20000 + New Random().Next(9999)
        Using frm As New frmInputConnections
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            Ui.OnDialog(Of frmInputConnectionEdit)(Sub(dlg)
                                                       Ui.Enter(dlg, "AMNameTextEdit", name)
                                                       Ui.Enter(dlg, "ListeningPortTextEdit", port)
                                                       Ui.Click(dlg, "Save")
                                                   End Sub)
            Ui.Click(frm, "Edit")
        End Using
        Assert.Equal(CInt(NMPApp.ConnectionTypes.Persentec), CInt(Db.Scalar("SELECT ConType FROM AMConnections WHERE AMName = @n", New SqlParameter("@n", name))))
        Dim con = DAL.Serv.AMConnectionSv.Inst.GetConnections().Cast(Of DAL.OBJ.AMConnection)().Single(Function(c) c.AMName = name)
        Assert.Equal(port, con.ListeningPort)
    End Sub

    ''' <summary>
    ''' Output Connections: Add, choose HTTP without PDF in the row's output column, then Edit opens the HTTP editor
    ''' (frmHttpOutput); what is entered there is saved as the output connection the service builds as HTTP without PDF.
    ''' </summary>
    <Fact>
    Public Sub HttpOutputAddedAndEditedIsBuiltByTheService()
        Dim name = NewName("out")
        Using frm As New frmOutputConnections
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            Dim view = frm.GridView
            view.SetRowCellValue(view.FocusedRowHandle, view.Columns.Single(Function(c) c.FieldName = "OutputType"), NMPApp.Output.OutputTypes.HTTP_NoPDF)
            Ui.OnDialog(Of frmHttpOutput)(Sub(dlg)
                                              Ui.Enter(dlg, "AMNameTextEdit", name)
                                              Ui.Enter(dlg, "HttpPrefixTextEdit", "http://")
                                              Ui.Enter(dlg, "HostNameTextEdit", "127.0.0.1:8080")
                                              Ui.Enter(dlg, "ResourceTextEdit", "/alerts")
                                              Ui.Enter(dlg, "EnabledCheckEdit", True)
                                              Ui.Click(dlg, "Save")
                                          End Sub)
            Ui.Click(frm, "Edit Connection")
        End Using
        Dim con = DAL.Serv.AMConnectionSv.Inst.GetOutputConnections().Single(Function(c) c.AMName = name)
        Assert.Equal({"http://", "127.0.0.1:8080", "/alerts", "True"}, {con.HttpPrefix, con.HostName, con.Resource, CStr(con.Enabled)})
        Assert.IsType(Of CyroRo.ServiceFuncs.OutputConnectionHandler2.ConImplements.HttpNoPDFConnection)(New CyroRo.ServiceFuncs.OutputConnectionHandler2(Nothing).Getconnection(con))
    End Sub

    ''' <summary>
    ''' Output Connections: Add, pick the Wirely TCP/IP type (listed as "WirelessLCD Txeltek") from the row's output list, then
    ''' Edit opens its editor (frmWirelyOutputTCPIP); what is saved there the service builds as a Wirely TCP/IP connection.
    ''' </summary>
    <Fact>
    Public Sub WirelyTcpipOutputPickedInTheGridIsBuiltByTheService()
        Dim name = NewName("wy")
        Using frm As New frmOutputConnections
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            Ui.Pick(frm.GridView, "OutputType", "WirelessLCD Txeltek")
            Ui.OnDialog(Of frmWirelyOutputTCPIP)(Sub(dlg)
                                                     Ui.Enter(dlg, "AMNameTextEdit", name)
                                                     Ui.Enter(dlg, "IPAddressTextEdit", "127.0.0.1")
                                                     Ui.Enter(dlg, "RemotePortTextEdit", 9100)
                                                     Ui.Click(dlg, "Save")
                                                 End Sub)
            Ui.Click(frm, "Edit Connection")
        End Using
        Dim con = DAL.Serv.AMConnectionSv.Inst.GetOutputConnections().Single(Function(c) c.AMName = name)
        Assert.Equal({"127.0.0.1", "9100"}, {con.IPAddress, CStr(con.RemotePort)})
        Assert.IsType(Of CyroRo.ServiceFuncs.OutputConnectionHandler2.ConImplements.WirelyTcpipConnection)(New CyroRo.ServiceFuncs.OutputConnectionHandler2(Nothing).Getconnection(con))
    End Sub

    ''' <summary>
    ''' Users opened by a limited admin: the access level picked from the row's list (the levels such an admin gives) is
    ''' saved, and the user is one the limited admin's list reads (AnUserSv.GetAdminorLessUsers).
    ''' </summary>
    <Fact>
    Public Sub AccessLevelPickedByALimitedAdminIsSaved()
        Dim id = NewName("u")
        Using frm As New frmUsers(New DAL.OBJ.AnUser With {.UserID = "x", .AccessLevel = NMPApp.UserAcess.LimitedadminUser})
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            frm.GridView.SetRowCellValue(frm.GridView.FocusedRowHandle, frm.GridView.Columns.Single(Function(c) c.FieldName = "DecryptedPassword"), "pw1")
            frm.GridView.SetRowCellValue(frm.GridView.FocusedRowHandle, frm.GridView.Columns.Single(Function(c) c.FieldName = "UserID"), id)
            Ui.Pick(frm.GridView, "AdminLimitedAccessLevel", "Admin")
        End Using
        Dim u = DAL.Serv.AnUserSv.Inst.GetAdminorLessUsers().Single(Function(x) x.UserID = id)
        Assert.Equal(NMPApp.UserAcess.Admin, u.AccessLevel)
    End Sub

    ''' <summary>
    ''' Users: Add, then the new row's cells (password, id, e-mail, access level, alert types, connection alerts by e-mail) are
    ''' saved as the user the service's alert mail reads (AnUserSv.GetEmailUsers).
    ''' </summary>
    <Fact>
    Public Sub UserAddedInTheGridIsAnEmailUserOfTheService()
        Dim id = NewName("u")
        Using frm As New frmUsers(New DAL.OBJ.AnUser With {.UserID = "x", .AccessLevel = NMPApp.UserAcess.GaldaTiaAdmin})
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            Dim view = frm.GridView, row = view.FocusedRowHandle
            For Each cell In {("DecryptedPassword", CObj("pw1")), ("UserID", id), ("EmailAddress", id & "@venue.test"), ("AccessLevel", NMPApp.UserAcess.Admin), ("AlertTypes", "13"),
                              ("ShouldRecieveEmail", True), ("ReceiveConnectionDataAlerts", NMPApp.ConnectionAlertType.Email)}
                view.SetRowCellValue(row, view.Columns.Single(Function(c) c.FieldName = cell.Item1), cell.Item2)
            Next
        End Using
        Dim u = DAL.Serv.AnUserSv.Inst.GetEmailUsers().Single(Function(x) x.UserID = id)
        Assert.Equal(NMPApp.UserAcess.Admin, u.AccessLevel)
        Assert.True(u.ShouldRecieveEmail AndAlso u.ContainAlertType(NMPApp.AlertdataType.EGM_FundsOut) AndAlso Not u.ContainAlertType(NMPApp.AlertdataType.AML))
        Assert.Equal(NMPApp.ConnectionAlertType.Email, u.ReceiveConnectionDataAlerts)
    End Sub

    ''' <summary>E-mail Settings: the SMTP server entered and saved is the one the service's mailer reads (EmailSettingSv.GetOne).</summary>
    <Fact>
    Public Sub EmailSettingsSavedAreReadByTheMailer()
        Dim from = NewName("office") & "@venue.test", port = CInt(If(Environment.GetEnvironmentVariable("BACKEND_SMTP_PORT"), "25"))
        Using frm As New frmEmailSettings
            frm.Show()
            Ui.Enter(frm, "AddressFromTextEdit", from)
            Ui.Enter(frm, "HostnameTextEdit", "127.0.0.1")
            Ui.Enter(frm, "PortTextEdit", port)
            frm.Controls.Find("HostnameTextEdit", True).Single().Focus() ' this Save validates no editor: the user leaves the field first
            Ui.Click(frm, "Save")
        End Using
        Dim es = DAL.Serv.EmailSettingSv.Inst.GetOne()
        Assert.Equal({from, "127.0.0.1", CStr(port)}, {es.AddressFrom, es.Hostname, CStr(es.Port)})
    End Sub
End Class
