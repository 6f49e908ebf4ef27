Imports System.Data.SqlClient
Imports System.Reflection
Imports ValraNia

''' <summary>Screens of a machine group's averages and of a machine's history.</summary>
<Collection("Back office")>
Public Class MachineScreensTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>A new site with a default slot group; returns the group's key.</summary>
    Private Shared Function NewGroup(name As String) As Integer
        Return CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId) VALUES (@v, @v); INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (9, 1, SCOPE_IDENTITY(), @v); SELECT SCOPE_IDENTITY()",
                              New SqlParameter("@v", name)))
    End Function

    ''' <summary>
    ''' AML setting editor (frmAmlSettingEdit2, opened on a setting as the settings list reads it): Show Averages
    ''' opens frmMachineGroupAverages for the setting's machine group, showing the group's funds-in average
    ''' ((3000 + 1000) / (4 + 1) cents = 8.00).
    ''' </summary>
    <Fact>
    Public Sub ShowAveragesOpensTheAveragesOfTheSettingsGroup()
        Dim name = "A" & Guid.NewGuid().ToString("N").Substring(0, 8), mgId = NewGroup(name)
        Dim mg = DAL.Serv.MachineGroupSv.Inst.GetAllByName().Single(Function(g) CInt(g.PrimaryKey) = mgId)
        DAL.Serv.AMLSettingSv.Inst.SaveObject(New CyroRo.ServiceFuncs.AMLS With {.MachineGroup_Parent = mg})
        For Each f In {New Long() {3000, 4}, New Long() {1000, 1}}
            DAL.Serv.FundsInTurnoverSv.Inst.SaveObject(New DAL.OBJ.FundsInTurnover With {.MachineGroup_Parent = mg, .TotalFundsIn = f(0), .FundsInCount = f(1), .FundsInDate = Now})
        Next
        Dim aml = DAL.Serv.AMLSettingSv.Inst.GetallOf(Of ValraNia.Settings.AML.AMLSPres)().Single(Function(a) CInt(a.MachineGroup_Parent.PrimaryKey) = mgId)
        Dim shown As String() = Nothing
        Using frm As New frmAmlSettingEdit2(aml)
            frm.Show()
            Ui.OnDialog(Of frmMachineGroupAverages)(Sub(dlg)
                                                        shown = {dlg.Text, CStr(CObj(dlg.Controls.Find("AverageFundsIndecTextEdit", True).Single()).EditValue)}
                                                        dlg.Close()
                                                    End Sub)
            Ui.Click(frm, "Show Averages")
        End Using
        Assert.Equal({"Machine Group Averages " & name, "8"}, shown)
    End Sub

    ''' <summary>
    ''' Machine History opens on a machine (both lookups on it); choosing a machine's GMID in its list moves the Machine ID
    ''' lookup to it, and with Yesterday chosen, Update View lists that machine's row of yesterday only.
    ''' </summary>
    <Fact>
    Public Sub MachineHistoryListsTheChosenMachinesRowsOfTheChosenDay()
        Dim id = Guid.NewGuid().ToString("N").Substring(0, 6), mgId = NewGroup("H" & id), yesterday = Today.AddHours(-2)
        ' The machine chosen, and one listed before it by Machine ID, each with a row yesterday (and the chosen one today).
        For Each m In {New Object() {"M", yesterday, Today.AddHours(1)}, New Object() {"A", yesterday.AddMinutes(30)}}
            Dim egmId = CInt(Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, Site_ID, IsActive) SELECT @g, @m, 9, MachineGroup_ID, Site_ID, 1 FROM MachineGroups WHERE MachineGroup_ID = @mg; SELECT SCOPE_IDENTITY()",
                                       New SqlParameter("@mg", mgId), New SqlParameter("@g", If(m(0) = "M", "E", "D") & id), New SqlParameter("@m", m(0) & id)))
            For Each t In m.Skip(1)
                Db.Scalar("INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, Turnover, UpdateTime, Session_ID) VALUES (@e, 500, 1200, @t, 1)", New SqlParameter("@e", egmId), New SqlParameter("@t", t))
            Next
        Next
        Using frm As New MachinesHistory.frmMachineHistory
            frm.Show()
            Dim gmid As Object = frm.Controls.Find("EGM_ParentLookUpEdit", True).Single(), machine As Object = frm.Controls.Find("EGM_Parent2LookUpEdit", True).Single()
            Assert.Equal(CStr(machine.EditValue.egmElectronicId), CStr(gmid.Text))
            Choose(gmid, "E" & id)
            Assert.Equal("M" & id, CStr(machine.Text))
            Ui.Click(frm, "Yesterday")
            Ui.Click(frm, "Update View")
            Dim gv As Object = CObj(frm.Controls.Find("gcGroupData", True).Single()).MainView
            Assert.Equal({yesterday}, Enumerable.Range(0, gv.RowCount).Select(Function(i) CDate(gv.GetRowCellValue(i, "UpdateTime"))).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' All Machines: Check Data Found marks a machine with a row this year as found and one with none as not found; Run
    ''' Delete offers only the one with no data.
    ''' </summary>
    <Fact>
    Public Sub RunDeleteOffersOnlyMachinesWithoutRecentData()
        Dim id = Guid.NewGuid().ToString("N").Substring(0, 6), mgId = NewGroup("D" & id)
        For Each m In {"U", "N"}
            Dim egmId = CInt(Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, Site_ID, IsActive, updatedTime, LastImportFileTime) SELECT @m, @m, 9, MachineGroup_ID, Site_ID, 1, '2000-01-01', '1900-01-01' FROM MachineGroups WHERE MachineGroup_ID = @mg; SELECT SCOPE_IDENTITY()",
                                       New SqlParameter("@mg", mgId), New SqlParameter("@m", m & id)))
            If m = "U" Then Db.Scalar("INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, Turnover, UpdateTime, Session_ID) VALUES (@e, 500, 1200, @t, 1)", New SqlParameter("@e", egmId), New SqlParameter("@t", Today.AddDays(-1)))
        Next
        Dim offered As String() = Nothing
        Using frm As New frmAllEgms
            frm.Show()
            Ui.Click(frm, "Check Data Found ")
            Dim until = Now.AddSeconds(60)
            Do Until Ui.Item(frm, "Run Delete On Suggested Machines").Enabled OrElse Now > until
                Application.DoEvents() : Threading.Thread.Sleep(20)
            Loop
            Ui.OnDialog(Of frmEGMDelete)(Sub(dlg)
                                             Dim gv As Object = CObj(dlg.Controls.Find("GridControl1", True).Single()).MainView
                                             offered = Enumerable.Range(0, gv.DataRowCount).Select(Function(i) CStr(gv.GetRow(i).MachineID)).Where(Function(m) m.EndsWith(id)).ToArray()
                                             dlg.Close()
                                         End Sub)
            Ui.Click(frm, "Run Delete On Suggested Machines")
        End Using
        Assert.Equal({"N" & id}, offered)
    End Sub

    ''' <summary>
    ''' A machine history click made from an amount, a field and a row (ItemClickInfo): a Funds Out click is one to trace,
    ''' and with no match its message names funds in as the direction not found.
    ''' </summary>
    <Fact>
    Public Sub FundsOutClickOfAnAmountLooksForFundsIn()
        Dim click As New MachinesHistory.ItemClickInfo(12.5, LorbeZo.ReportObjects.WGD.EProp.Funds_OutDec, New LorbeZo.ReportObjects.WGD)
        Assert.True(click.ShouldShow())
        Assert.Equal("no similar funds in found", click.NosimilarMessage)
    End Sub

    ''' <summary>
    ''' Meter v Cards (and Meter v Ebet Cards, Meter v GG Data) left running past midnight: the 5-second tick moves the start
    ''' from 23:59:58 to 00:00:03 of the next day, not on to the next day's value reset time.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frmMeterVCards))>
    <InlineData(GetType(frmMeterVEbetCard))>
    <InlineData(GetType(frmMetervGGData))>
    Public Sub MeterScreenStartRunsOnPastMidnight(screen As Type)
        Const Inst = BindingFlags.NonPublic Or BindingFlags.Instance
        Using frm = CType(Activator.CreateInstance(screen), Form)
            frm.Show()
            Dim start = Today.AddHours(23).AddMinutes(59).AddSeconds(58)
            screen.GetField("_mindate", Inst).SetValue(frm, Today.AddHours(6)) ' the last value reset
            screen.GetMethod("Setdate", Inst).Invoke(frm, {start})
            screen.GetMethod("Timer2_Tick", Inst).Invoke(frm, {Nothing, EventArgs.Empty})
            Assert.Equal(start.AddSeconds(5), CDate(screen.GetMethod("Getdate", Inst).Invoke(frm, Nothing)))
        End Using
    End Sub

    ''' <summary>
    ''' Meter v GG Data lists the last hour's tickets: a ticket out of 12.50 that no CRT has paid (CrtPaidAmount NULL, as
    ''' the service stores each ticket) shows 12.50 out and 0 paid; a ticket in whose ticket out was not seen shows 0 out.
    ''' </summary>
    <Fact>
    Public Sub MeterVGGDataListsTicketsWithoutAnAmount()
        Dim outTicket = Guid.NewGuid().ToString("N").Substring(0, 12), inTicket = Guid.NewGuid().ToString("N").Substring(0, 12)
        Db.Scalar("INSERT INTO TempGlobalGamings (RecordedDateTime, TicketOutBarcode, TicketOutAmount) VALUES (@t, @o, 1250); " &
                  "INSERT INTO TempGlobalGamings (RecordedDateTime, TicketOutBarcode, TicketInDateTime) VALUES (@t, @i, @t)",
                  New SqlParameter("@t", Now.AddMinutes(-1)), New SqlParameter("@o", outTicket), New SqlParameter("@i", inTicket))
        Using frm As New frmMetervGGData
            frm.Show()
            frm.SetDatasource()
            Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = CObj(frm.Controls.Find("TempGlobalGamingGridControl", True).Single()).MainView
            Dim amounts = Function(barcode As String)
                              Dim row = Enumerable.Range(0, gv.DataRowCount).Single(Function(i) CStr(gv.GetRowCellValue(i, "TicketOutBarcode")) = barcode)
                              Return {CDbl(gv.GetRowCellValue(row, "TicketOutAmountDec")), CDbl(gv.GetRowCellValue(row, "CRTPaidAmountDec"))}
                          End Function
            Assert.Equal({12.5, 0.0}, amounts(outTicket))
            Assert.Equal({0.0, 0.0}, amounts(inTicket))
        End Using
    End Sub

    ''' <summary>Chooses, as the user does in the list of a lookup editor, the entry shown as text.</summary>
    Private Shared Sub Choose(editor As Control, text As String)
        Dim cb = editor.Controls.OfType(Of ComboBox)().Single()
        cb.DroppedDown = True
        cb.SelectedIndex = cb.FindStringExact(text)
        cb.DroppedDown = False
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cb, {EventArgs.Empty})
    End Sub
End Class
