Imports System.Data.SqlClient
Imports ValraNia

''' <summary>
''' xUnit runs the tests of one collection one at a time, so these tests do not interleave with the
''' other back-office tests.
''' </summary>
<Collection("Back office")>
Public Class AmlAlertViewTests
    ''' <summary>
    ''' AML > Alerts: today's alerts as the service stores them (a green rating alert and an ILGA alert) show in the grid
    ''' unless the ILGA setting hides ILGA alerts; the AML setting button is enabled only on the AML alert's row.
    ''' </summary>
    <Fact>
    Public Sub ServiceAlertsShowWithIlgaFilterAndAmlOnlyButton()
        ' A venue no other data uses, so this test's grid rows can be picked out.
        Dim venue = "A" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' One batch: a site, its default group and an EGM with both ids set to the venue. Each
        ' SCOPE_IDENTITY takes the previous insert's identity, and the last one returns the EGM's
        ' id.
        Dim egm = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId) VALUES (@v, @v); INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (9, 1, SCOPE_IDENTITY(), 'Slots'); " &
                                 "INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, IsActive, Site_ID) SELECT @v, @v, 9, MachineGroup_ID, 1, Site_ID FROM MachineGroups WHERE MachineGroup_ID = SCOPE_IDENTITY(); SELECT SCOPE_IDENTITY()",
                                 New SqlParameter("@v", venue)))
        For Each a In {({NMPApp.AlertdataType.RatingExceed, NMPApp.AlertdataSeverity.Green}), ({NMPApp.AlertdataType.ILGA, NMPApp.AlertdataSeverity.OTHERILGA})}
            ' Both time fields are Now, so the alerts count as today's.
            Db.Scalar("INSERT INTO AlertDatas (AlertType, Severity, ReadTime, updatedTime, TotalRating, EGM_ID) VALUES (@t, @s, @d, @d, 6, @e)",
                      New SqlParameter("@t", CInt(a(0))), New SqlParameter("@s", CInt(a(1))), New SqlParameter("@d", Now), New SqlParameter("@e", egm))
        Next
        ' The current setting is kept and restored in Finally, because the test saves its own
        ' values.
        Dim ilga = DAL.OBJ.ILGASetting.DB.GetSettings(), was = ilga.ViewILGAAlerts
        Try
            ' Each pass saves the setting and then opens a new form, so the form loads with that
            ' value.
            For Each view In {False, True}
                ilga.ViewILGAAlerts = view
                DAL.OBJ.ILGASetting.DB.SaveObject(ilga)
                Using frm As New frmViewAMLAlertwithCols
                    frm.Show()
                    Dim gv As Object = CObj(frm.Controls.Find("GridControl1", True).Single()).MainView
                    Dim type = Function(i As Integer) CInt(gv.GetRowCellValue(i, "AlertType"))
                    Dim rows = Enumerable.Range(0, gv.RowCount).Where(Function(i) CStr(gv.GetRowCellValue(i, "VenueId")) = venue).ToList()
                    Dim aml = CInt(NMPApp.AlertdataType.AMLAlert)
                    ' The stored green rating alert shows with the AML alert type. The ILGA alert
                    ' comes first, and only when the setting lets ILGA alerts be viewed.
                    Assert.Equal(If(view, {CInt(NMPApp.AlertdataType.ILGA), aml}, {aml}), rows.Select(type))
                    For Each i In rows
                        gv.FocusedRowHandle = i
                        ' The button is enabled on the AML row and disabled on the ILGA row.
                        Assert.Equal(type(i) = aml, Ui.Item(frm, "Test AML Results").Enabled)
                    Next
                End Using
            Next
        Finally
            ilga.ViewILGAAlerts = was
            DAL.OBJ.ILGASetting.DB.SaveObject(ilga)
        End Try
    End Sub

    ''' <summary>
    ''' AML > Alerts > Show History > Save AML Alert Report Layout: the saved layout, with the history grid's columns, is the
    ''' one the AML alert report reads (getamlreports, AMLReportMaker.Init); a second save updates it, and the service's
    ''' report scheduler leaves it out.
    ''' </summary>
    <Fact>
    Public Sub SavedAmlReportLayoutIsReadByTheAlertReport()
        Dim venue = "L" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' A single AML alert for a new EGM, whose electronic id is a random six-digit number.
        Db.Scalar("INSERT INTO Sites (SiteName, VenueId) VALUES (@v, @v); INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (9, 1, SCOPE_IDENTITY(), 'Slots'); " &
                  "INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, IsActive, Site_ID) SELECT @g, @v, 9, MachineGroup_ID, 1, Site_ID FROM MachineGroups WHERE MachineGroup_ID = SCOPE_IDENTITY(); " &
                  "INSERT INTO AlertDatas (AlertType, Severity, ReadTime, updatedTime, TotalRating, EGM_ID) VALUES (@t, @s, GETDATE(), GETDATE(), 6, SCOPE_IDENTITY())",
                  New SqlParameter("@v", venue), New SqlParameter("@g", CStr(New Random().Next(100000, 999999))), New SqlParameter("@t", CInt(NMPApp.AlertdataType.AMLAlert)), New SqlParameter("@s", CInt(NMPApp.AlertdataSeverity.Green)))
        ' Errors inside the dialog callback are kept in failed and asserted after the form closes.
        ' The dialog is closed either way, so the loop can go on.
        Dim saved As New List(Of Object), failed As String = Nothing
        Using frm As New frmViewAMLAlertwithCols
            frm.Show()
            Dim gv As Object = CObj(frm.Controls.Find("GridControl1", True).Single()).MainView
            gv.FocusedRowHandle = Enumerable.Range(0, gv.RowCount).Single(Function(i) CStr(gv.GetRowCellValue(i, "VenueId")) = venue)
            For n = 1 To 2
                Ui.OnDialog(Of frmAlertmachineHistoryTest)(Sub(h)
                                                               Try
                                                                   Ui.Click(h, "Save AML Alert Report Layout")
                                                                   ' After each save there is exactly one AML report.
                                                                   saved.Add(DAL.Serv.EReportSv.Inst.getamlreports.Single().PrimaryKey)
                                                               Catch ex As Exception
                                                                   failed = ex.ToString()
                                                               End Try
                                                               h.Close()
                                                           End Sub)
                Ui.Click(frm, "Show History")
            Next
        End Using
        Assert.Null(failed)
        Assert.Equal(2, saved.Count)
        ' Both saves give the same key, so the second save updated the report rather than adding
        ' another.
        Assert.Equal(saved(0), saved(1))
        Dim er = DAL.Serv.EReportSv.Inst.getamlreports.Single()
        Assert.NotEmpty(DAL.Serv.ERIColumnSv.Inst.GetFromRI(Of DAL.OBJ.ERIColumn)(er, False))
        ' The saved report is not among the reports the scheduler reads.
        Assert.DoesNotContain(DAL.Serv.EReportSv.Inst.GetScheduledreports(Of DAL.OBJ.EReport)(), Function(r) Equals(r.PrimaryKey, er.PrimaryKey))
    End Sub
End Class
