Imports Microsoft.Win32
Imports ValraNia

''' <summary>Settings screens save what the user enters where the services read it; each test puts the shared setting back.</summary>
<Collection("Back office")>
Public Class SettingsScreensTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Friend Shared Function Snapshot(path As String) As Dictionary(Of String, Object)
        Dim k = Registry.LocalMachine.CreateSubKey(path)
        Return k.GetValueNames().ToDictionary(Function(n) n, Function(n) k.GetValue(n))
    End Function

    Friend Shared Sub Restore(path As String, snap As Dictionary(Of String, Object))
        Dim k = Registry.LocalMachine.CreateSubKey(path)
        For Each n In k.GetValueNames().Where(Function(x) Not snap.ContainsKey(x)) : k.DeleteValue(n) : Next
        For Each kv In snap : k.SetValue(kv.Key, kv.Value) : Next
    End Sub

    ''' <summary>Settings (frmSettings): the service name, port and address saved are what the service host and its listener read.</summary>
    <Fact>
    Public Sub ServiceSettingsSavedAreReadByTheService()
        Dim snap = Snapshot("SOFTWARE\ValraNia"), name = "svc" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Try
            Using frm As New frmSettings
                frm.Show()
                Ui.Enter(frm, "ServiceNameTextEdit", name)
                Ui.Enter(frm, "ListeningPortTextEdit", 2399)
                Ui.Enter(frm, "IPAddressTextEdit", "127.0.0.1")
                frm.Controls.Find("ServiceNameTextEdit", True).Single().Focus() ' Mono's BindingSource.EndEdit, unlike .NET's, takes no value from the focused editor: the user leaves it first
                Ui.Click(frm, "Save")
            End Using
            Assert.Equal(name, New CyroRo.SelteToService().ServiceName)
            Dim reg As New NMPApp.AmRegistry
            Assert.Equal({"2399", "127.0.0.1"}, {CStr(reg.ListeningPort), reg.IPAddress})
        Finally
            Restore("SOFTWARE\ValraNia", snap)
        End Try
    End Sub

    ''' <summary>Archive settings (frmArchSettings): what is saved is what the archive service reads when it starts (ArchiveSettings.Inst.ReadAll).</summary>
    <Fact>
    Public Sub ArchiveSettingsSavedAreReadByTheArchiveService()
        Dim snap = Snapshot("SOFTWARE\ValraNia\Archive"), allow = Not NMPApp.ArchiveSettings.Inst.AllowArchiving
        Try
            Using frm As New frmArchSettings
                frm.Show()
                Ui.Enter(frm, "MaxNumberofRecordsTextEdit", 1234)
                Ui.Enter(frm, "AllowArchivingCheckEdit", allow)
                frm.Controls.Find("MaxNumberofRecordsTextEdit", True).Single().Focus()
                Ui.Click(frm, "Save")
            End Using
            Dim arch = NMPApp.ArchiveSettings.Inst
            arch.ReadAll()
            Assert.Equal({"1234", CStr(allow)}, {CStr(arch.GetMaxRecords("")), CStr(arch.AllowArchiving)})
        Finally
            Restore("SOFTWARE\ValraNia\Archive", snap)
            NMPApp.ArchiveSettings.Inst.ReadAll()
        End Try
    End Sub

    ''' <summary>Group settings (frmGroupConfigSettings): the connection alert minutes saved are what the service reads (ZGetSiteConfig).</summary>
    <Fact>
    Public Sub GroupConfigSavedIsReadByTheService()
        Dim before = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
        Try
            Using frm As New frmGroupConfigSettings
                frm.Show()
                Ui.Enter(frm, "ConnectionFailTimeoutMinutesSpinEdit", before.ConnectionFailTimeoutMinutes + 7)
                frm.Controls.Find("DataFailTimeOutMinutesSpinEdit", True).Single().Focus()
                Ui.Click(frm, "Save")
            End Using
            Assert.Equal(before.ConnectionFailTimeoutMinutes + 7, DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig().ConnectionFailTimeoutMinutes)
        Finally
            DAL.Serv.SiteConfigSettingSv.Inst.SaveObject(before)
        End Try
    End Sub

    ''' <summary>Venue settings (frmVenueSetting): the ticket delay and the stop-import switch saved are what the service reads (GetVenuesetting).</summary>
    <Fact>
    Public Sub VenueSettingSavedIsReadByTheService()
        Dim before = DAL.OBJ.VenueSetting.DB.GetVenuesetting(Of DAL.OBJ.VenueSetting)()
        Try
            Using frm As New frmVenueSetting
                frm.Show()
                Ui.Enter(frm, "MaxTicketDelaySecsTextEdit", before.MaxTicketDelaySecs + 11)
                Ui.Enter(frm, "StopTicketImportCheckEdit", Not before.StopTicketImport)
                Ui.Click(frm, "Save")
            End Using
            Dim vs = DAL.OBJ.VenueSetting.DB.GetVenuesetting(Of CyroRo.ServiceFuncs.VSLogic)()
            Assert.Equal({CStr(before.MaxTicketDelaySecs + 11), CStr(Not before.StopTicketImport)}, {CStr(vs.MaxTicketDelaySecs), CStr(vs.StopTicketImport)})
        Finally
            before.SaveMe()
        End Try
    End Sub
End Class
