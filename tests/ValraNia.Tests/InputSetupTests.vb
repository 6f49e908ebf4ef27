Imports System.Data.SqlClient
Imports ValraNia

''' <summary>Screens that set up what the service reads for its inputs save what its readers return.</summary>
<Collection("Back office")>
Public Class InputSetupTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private Shared Function NewFolder() As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "ValraNia.Input." & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>Picks the file in the open-file dialog that the next step shows over the screen's dialog.</summary>
    Private Shared Sub OnFileDialog(file As String)
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                Dim dlg = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso TypeOf f.AcceptButton Is Button)
                                If dlg Is Nothing Then Return
                                tm.Dispose()
                                Dim name = Descendants(dlg).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                name.Text = file
                                DirectCast(dlg.AcceptButton, Button).PerformClick()
                            End Sub
        tm.Start()
    End Sub

    Private Shared Iterator Function Descendants(c As Control) As IEnumerable(Of Control)
        For Each k As Control In c.Controls
            Yield k
            For Each d In Descendants(k) : Yield d : Next
        Next
    End Function

    ''' <summary>
    ''' Import Specifications: Add, then the row's cells (name, folder, extension, header line, first data line); Set Columns
    ''' from File opens frmImportFiles, where a sample EGM list's header names its columns (Import File, Try Auto Create
    ''' Column Types; the floor column, named otherwise, is picked by hand; Save). The spec and its columns are what the
    ''' service's machine list importer reads (ImportSpecSv.GetChildren): its EGM line reader takes a line's GMID, floor
    ''' number, game and venue.
    ''' </summary>
    <Fact>
    Public Sub EgmImportSpecSetUpFromASampleFileIsReadByTheImporter()
        Dim name = "spec" & Guid.NewGuid().ToString("N").Substring(0, 8), dir = NewFolder(), sample = IO.Path.Combine(NewFolder(), "sample.csv")
        IO.File.WriteAllLines(sample, {"GMID,Floor,Game_Name,Venue_ID", "7100,101,Lucky Dragon,V1"})
        Using frm As New frmImportSpecs
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            Dim view = frm.GridView
            For Each cell In {("SpecName", CObj(name)), ("FileExtension", "csv"), ("ImportDirectory", dir), ("ColumnNameIndex", 0), ("FileStartLine", 1)}
                view.SetRowCellValue(view.FocusedRowHandle, view.Columns.Single(Function(c) c.FieldName = cell.Item1), cell.Item2)
            Next
            Ui.OnDialog(Of frmImportFiles)(Sub(dlg)
                                                OnFileDialog(sample)
                                                Ui.Click(dlg, "Import File")
                                                Ui.Click(dlg, "Try Auto Create Column Types")
                                                Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(dlg.Controls.Find("GridControl1", True).Single(), Object).MainView
                                                gv.FocusedRowHandle = 1
                                                Ui.Pick(gv, "ColumnType", "Floor Number")
                                                Ui.Click(dlg, "Save")
                                            End Sub)
            Ui.Click(frm, "Set Columns from File")
        End Using
        Dim spec = DAL.Serv.ImportSpecSv.Inst.GetChildren(Of CyroRo.ImportSpecLogic)().Single(Function(s) s.ImportDirectory = dir)
        Assert.Equal({name, "csv", "1", CStr(CInt(NMPApp.ImportTypes.EGMimport))}, {spec.SpecName, spec.FileExtension, CStr(spec.FileStartLine), CStr(CInt(spec.ImportType))})
        Dim m = spec.GetEgmMachine("7100,101,Lucky Dragon,V1", MivaLio.STypes.Discover.GetWrapper(Of CyroRo.ImportSpecLogic.EGMMachine), "vp-", Nothing)
        Assert.Equal({"7100", "101", "Lucky Dragon", "vp-V1"}, {m.GMID, m.Floor_Number, m.Game_Name, m.Venue_ID})
    End Sub

    ''' <summary>
    ''' Set Columns from File: Next on the sample's last line stays on that line, so the column type picked there is saved.
    ''' </summary>
    <Fact>
    Public Sub NextOnTheLastLineKeepsThePickedColumnType()
        Dim dir = NewFolder(), sample = IO.Path.Combine(dir, "sample.csv")
        IO.File.WriteAllLines(sample, {"GMID,Floor,Game_Name,Venue_ID", "7100,101,Lucky Dragon,V1"})
        Dim spec As New DAL.OBJ.ImportSpec With {.SpecName = "n" & Guid.NewGuid().ToString("N").Substring(0, 8), .FileExtension = "csv", .ImportDirectory = dir, .ColumnNameIndex = 0, .FileStartLine = 1}
        DAL.Serv.ImportSpecSv.Inst.SaveObject(spec)
        Using dlg As New frmImportFiles(spec)
            dlg.Show()
            OnFileDialog(sample)
            Ui.Click(dlg, "Import File")
            Ui.Click(dlg, "Try Auto Create Column Types")
            Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(dlg.Controls.Find("GridControl1", True).Single(), Object).MainView
            gv.FocusedRowHandle = 1
            Ui.Pick(gv, "ColumnType", "Floor Number")
            Ui.Click(dlg, "Next")
            Ui.Click(dlg, "Save")
        End Using
        Dim m = DAL.Serv.ImportSpecSv.Inst.GetChildren(Of CyroRo.ImportSpecLogic)().Single(Function(s) s.ImportDirectory = dir).GetEgmMachine("7100,101,Lucky Dragon,V1", MivaLio.STypes.Discover.GetWrapper(Of CyroRo.ImportSpecLogic.EGMMachine), "vp-", Nothing)
        Assert.Equal("101", m.Floor_Number)
    End Sub

    ''' <summary>
    ''' Input Connections: Add, make the row a file input (its InputType cell) and name it; reopened, Edit opens
    ''' frmFileImportConnectionEdit, where the folder, pattern, date format, first line and site are saved as the
    ''' connection and file map that the service's file input handler reads (AMConnectionSv.GetFileInputConnections).
    ''' </summary>
    <Fact>
    Public Sub FileImportConnectionEditedIsReadByTheFileInputHandler()
        Dim name = "f" & Guid.NewGuid().ToString("N").Substring(0, 8), dir = NewFolder()
        Dim site = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                  "VALUES (@n, @n, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()", New SqlParameter("@n", "Site " & name)))
        Using frm As New frmInputConnections
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            Dim view = frm.GridView
            view.SetRowCellValue(view.FocusedRowHandle, view.Columns.Single(Function(c) c.FieldName = "AMName"), name)
            view.SetRowCellValue(view.FocusedRowHandle, view.Columns.Single(Function(c) c.FieldName = "InputType"), NMPApp.ConInputTypes.FileInput)
        End Using
        Using frm As New frmInputConnections
            frm.Show()
            Dim view = frm.GridView
            view.FocusedRowHandle = Enumerable.Range(0, view.DataRowCount).Single(Function(r) view.GetRow(r).AMName = name)
            Ui.OnDialog(Of frmFileImportConnectionEdit)(Sub(dlg)
                                                            Ui.Enter(dlg, "ImportDirectoryTextEdit", dir)
                                                            Ui.Enter(dlg, "ImportFilePatternTextEdit", "*.txt")
                                                            Ui.Enter(dlg, "DateFormatTextEdit", "dd/MM/yyyy HH:mm")
                                                            Ui.Enter(dlg, "StartLineTextEdit", 2)
                                                            Dim lk As Object = dlg.Controls.Find("FileImportSiteParentLookUpEdit", True).Single()
                                                            Ui.Enter(dlg, "FileImportSiteParentLookUpEdit", DirectCast(lk.Properties.DataSource, IEnumerable).Cast(Of DAL.OBJ.Site)().Single(Function(x) x.PrimaryKey = site))
                                                            Ui.Click(dlg, "Save")
                                                        End Sub)
            Ui.Click(frm, "Edit")
        End Using
        Dim con = DAL.Serv.AMConnectionSv.Inst.GetFileInputConnections(Of CyroRo.ServiceFuncs.InputConHandler.FileInputConnecton.AMFileconnection)().Cast(Of DAL.OBJ.AMConnection)().Single(Function(c) c.AMName = name)
        Assert.Equal({dir, "*.txt", "dd/MM/yyyy HH:mm", "2", CStr(site)}, {con.ImportDirectory, con.ImportFilePattern, con.DateFormat, CStr(con.StartLine), CStr(con.FileImportSiteParent?.PrimaryKey)})
        Db.Scalar("DELETE FROM AMConnections WHERE AMName = @n", New SqlParameter("@n", name)) ' later tests that start the service get no input of ours
    End Sub

    ''' <summary>
    ''' Splitters: Add opens frmSpliitterEdit, where an end-string splitter is saved; picked in an input connection's
    ''' Splitter cell, it is the splitter the service reads with its connections (AMConnectionSv.GetConnections) and
    ''' builds (GetNewSplitter) to cut the connection's data.
    ''' </summary>
    <Fact>
    Public Sub SplitterSavedAndPickedCutsTheInputConnectionsData()
        Dim name = "s" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using frm As New frmSplitters
            frm.Show()
            Ui.OnDialog(Of frmSpliitterEdit)(Sub(dlg)
                                                 Ui.Enter(dlg, "SplitNameTextEdit", name)
                                                 Ui.Enter(dlg, "SplitterTypeLookUpEdit", NMPApp.SplitterTypes.End_String)
                                                 Ui.Enter(dlg, "EndCharsTextEdit", "##")
                                                 Ui.Enter(dlg, "MinLengthTextEdit", 5)
                                                 Ui.Click(dlg, "Save")
                                             End Sub)
            Ui.Click(frm, "AddLinkEgm Connection")
        End Using
        Using frm As New frmInputConnections
            frm.Show()
            Ui.Click(frm, "AddLinkEgm Connection")
            frm.GridView.SetRowCellValue(frm.GridView.FocusedRowHandle, frm.GridView.Columns.Single(Function(c) c.FieldName = "AMName"), name)
            Ui.Pick(frm.GridView, "Splitter_Parent", name)
        End Using
        Dim con = DAL.Serv.AMConnectionSv.Inst.GetConnections().Cast(Of DAL.OBJ.AMConnection)().Single(Function(c) c.AMName = name)
        Dim sp = CyroRo.ServiceFuncs.InputConHandler.Splitterbase.GetNewSplitter(con.Splitter_Parent)
        sp.AddBa(New CR.Bytes.ByteAppender("ab##abc##x"))
        Assert.Equal({"abc##"}, sp.RemoveMessages().Select(Function(b) b.GetString()).ToArray())
        Db.Scalar("DELETE FROM AMConnections WHERE AMName = @n", New SqlParameter("@n", name)) ' later tests that start the service get no input of ours
    End Sub

    ''' <summary>
    ''' Map Input on a file input whose file holds only its header line: the decode string is the built-in sample
    ''' message, as when no file matches.
    ''' </summary>
    <Fact>
    Public Sub MapInputOfAHeaderOnlyFileOffersTheSampleMessage()
        Dim dir = NewFolder()
        IO.File.WriteAllLines(IO.Path.Combine(dir, "in.txt"), {"Timestamp;Message"})
        Dim con As New DAL.OBJ.AMConnection With {.AMName = "map", .InputType = NMPApp.ConInputTypes.File, .AMCFileMapInfo_Parent = New DAL.OBJ.AMCFileMapInfo With {.ImportDirectory = dir, .ImportFilePattern = "*.txt"}}
        Using frm As New frmMapConnection(con)
            Assert.StartsWith("Timestamp 23 / 6 / 2025", frm.Finddntext(con))
        End Using
    End Sub
End Class
