Imports System.Data.SqlClient
Imports ValraNia

''' <summary>AML screens save the settings the service's AML alerts read.</summary>
<Collection("Back office")>
Public Class AmlSettingsTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' AML Settings: Add opens frmAmlSettingsAddOne, where the site and then its group are picked and saved; Edit on the
    ''' new row opens frmAmlSettingEdit2, where the thresholds typed are saved. The service's load (AllAlertBuilder.InitRefresh:
    ''' AMLSettingSv.GetallOf(Of AMLS)) reads the setting under the group with those thresholds.
    ''' </summary>
    <Fact>
    Public Sub AmlSettingAddedAndEditedIsLoadedByTheService()
        Dim venue = "S" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim mgId = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId) VALUES (@v, @v); INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (9, 1, SCOPE_IDENTITY(), @v); SELECT SCOPE_IDENTITY()",
                                  New SqlParameter("@v", venue)))
        Dim first = frmlogin.Firstuser
        frmlogin.Firstuser = New DAL.OBJ.AnUser With {.UserID = "x", .AccessLevel = NMPApp.UserAcess.NmpAcessSoftwareHouse}
        Try
            Using frm As New frmAmlSettings
                frm.Show()
                Ui.OnDialog(Of frmAmlSettingsAddOne)(Sub(dlg)
                                                         Ui.Enter(dlg, "Site_ParentLookupEdit", DAL.Serv.Sitesv.Inst.GetAllByName().Single(Function(s) s.VenueId = venue))
                                                         Ui.Enter(dlg, "MachineGroup_ParentLookUpEdit", DAL.Serv.MachineGroupSv.Inst.GetAllByName().Single(Function(g) CInt(g.PrimaryKey) = mgId))
                                                         Ui.Click(dlg, "Save")
                                                     End Sub)
                Ui.Click(frm, "AddLinkEgm Connection")
                Dim gv = frm.GridView
                gv.FocusedRowHandle = Enumerable.Range(0, gv.RowCount).Single(Function(i) CStr(gv.GetRowCellValue(i, "GroupName")) = venue)
                Ui.OnDialog(Of frmAmlSettingEdit2)(Sub(dlg)
                                                       Ui.Enter(dlg, "GreenThresholdTextEdit", 7)
                                                       Ui.Enter(dlg, "FundsInThresholdTextEdit", 300)
                                                       Ui.Click(dlg, "Save")
                                                   End Sub)
                Ui.Click(frm, "Edit " & venue)
            End Using
        Finally
            frmlogin.Firstuser = first
        End Try
        Dim aml = DAL.Serv.AMLSettingSv.Inst.GetallOf(Of CyroRo.ServiceFuncs.AMLS)().Single(Function(a) CInt(a.MachineGroup_Parent.PrimaryKey) = mgId)
        Assert.Equal({"7", "300", CStr(CInt(NMPApp.MachineTypes.Slot))}, {CStr(aml.GreenThreshold), CStr(aml.FundsInThreshold), CStr(CInt(aml.MachineType))})
    End Sub

    ''' <summary>
    ''' Miscellaneous AML Alerts: Add opens frmAMLMiscEdit, where a funds-out alert for EBT machines over 1000.00 is entered
    ''' and saved; Edit on its row raises the threshold. The service's funds-out misc alert reads it
    ''' (AMLMiscAlert.DB.GetallfByType of the funds-out type).
    ''' </summary>
    <Fact>
    Public Sub FundsOutMiscAlertAddedAndEditedIsReadByTheService()
        Dim name = "M" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using frm As New frmAMLMiscAlerts
            frm.Show()
            Ui.OnDialog(Of frmAMLMiscEdit)(Sub(dlg)
                                               Ui.Enter(dlg, "AlertNameTextEdit", name)
                                               Ui.Enter(dlg, "AlertTypeLookUpEdit", NMPApp.AmlMiscAlertType.FundsOut)
                                               Ui.Enter(dlg, "MachineTypeLookUpEdit", NMPApp.PlaySafe.MachineAlertTypes.EBT)
                                               Ui.Enter(dlg, "FundsThresholdTextEdit", 1000)
                                               Ui.Enter(dlg, "EnabledCheckEdit", True)
                                               Ui.Click(dlg, "Save")
                                           End Sub)
            Ui.Click(frm, "Add Miscellaneous AML Alert")
            Dim gv As Object = CObj(frm.Controls.Find("GridControl1", True).Single()).MainView
            gv.FocusedRowHandle = Enumerable.Range(0, gv.RowCount).Single(Function(i) CStr(gv.GetRowCellValue(i, "AlertName")) = name)
            Ui.OnDialog(Of frmAMLMiscEdit)(Sub(dlg)
                                               Ui.Enter(dlg, "FundsThresholdTextEdit", 1500)
                                               Ui.Click(dlg, "Save")
                                           End Sub)
            Ui.Click(frm, "Edit Miscellaneous Alert")
        End Using
        Dim al = DAL.OBJ.AMLMiscAlert.DB.GetallfByType(Of DAL.OBJ.AMLMiscAlert)(NMPApp.AmlMiscAlertType.FundsOut).Values.Single(Function(a) a.AlertName = name)
        Assert.Equal({"1500", "True", CStr(CInt(NMPApp.PlaySafe.MachineAlertTypes.EBT))}, {CStr(al.FundsThreshold), CStr(al.Enabled), CStr(CInt(al.MachineType))})
    End Sub
End Class
