Imports System.Data.SqlClient

Public Class FileImportTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private Shared Function NewFolder() As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "CyroRo.FileImport." & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function

    Friend Shared Function WaitFor(check As Func(Of Boolean)) As Boolean
        Dim waited = 0
        While Not check() AndAlso waited < 30000
            Threading.Thread.Sleep(500) : waited += 500
        End While
        Return check()
    End Function

    ''' <summary>
    ''' An EGM import spec on dir (comma columns as cols, one header line); returns its ImportSpec_ID.
    ''' </summary>
    Private Shared Function AddEgmImportSpec(dir As String, cols As NMPApp.EGMImportColumns()) As Integer
        Dim spec = CInt(Db.Scalar("INSERT INTO ImportSpecs (SpecName, ColDelimiter, RowDelimiter, FileExtension, ImportDirectory, LastLine, FileStartLine, ActiveDescription, ColumnNameIndex, ImportType) " &
                                  "VALUES ('EGM list', 44, 0, 'csv', @d, -1, 1, 'Active', 0, @t); SELECT SCOPE_IDENTITY()",
                                  New SqlParameter("@d", dir), New SqlParameter("@t", CInt(NMPApp.ImportTypes.EGMimport))))
        For i = 0 To cols.Length - 1
            Db.Scalar("INSERT INTO ImportCols (ImportSpec_ID, ColIndex, ColType, ConvertToInteger) VALUES (@s, @i, @t, 0)",
                      New SqlParameter("@s", spec), New SqlParameter("@i", i), New SqlParameter("@t", CInt(cols(i))))
        Next
        Return spec
    End Function

    ''' <summary>
    ''' A file-input connection (its AMCFileMapInfo gives the folder, *.csv, the header line count and the site; the
    ''' connection gives the date format): a ticket file dropped in the folder (recorded time, barcode, machine,
    ''' amount, NULL for a ticket out) becomes a TempGlobalGamings row of the site's venue, and the file moves to the
    ''' folder's Archive subfolder, all from the service's worker loop.
    ''' </summary>
    <Fact>
    Public Sub TicketFileBecomesTicketRows()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim venue = "F" & tag
        Dim dir = NewFolder()
        Dim site = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                  "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()", New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue)))
        Dim map = CInt(Db.Scalar("INSERT INTO AMCFileMapInfos (ImportDirectory, ImportFilePattern, DefaultNotifyType, StartLine, Site_ID, ArchiveDeletionDays) " &
                                 "VALUES (@d, '*.csv', 0, 1, @s, 0); SELECT SCOPE_IDENTITY()", New SqlParameter("@d", dir), New SqlParameter("@s", site)))
        Dim con = CInt(Db.Scalar("INSERT INTO AMConnections (AMName, ConType, DateFormat, Enabled, AMCFileMapInfo_ID) VALUES ('0 Ticket files', @c, 'yyyy-MM-dd HH:mm:ss', 1, @m); SELECT SCOPE_IDENTITY()",
                                 New SqlParameter("@c", CInt(NMPApp.ConnectionTypes.File)), New SqlParameter("@m", map)))
        Dim barcode = "4797" & CStr(New Random().Next(10000000, 99999999))
        IO.File.WriteAllLines(IO.Path.Combine(dir, "Tickets_" & tag & ".csv"),
                              {"Time,Barcode,Machine,Amount,InMachine",
                               Now.AddMinutes(-5).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "," & barcode & ",000208,12.50,NULL"})
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Dim count = Function(sql As String) CInt(Db.Scalar(sql, New SqlParameter("@b", barcode), New SqlParameter("@v", venue)))
            WaitFor(Function() count("SELECT COUNT(*) FROM TempGlobalGamings WHERE TicketOutBarcode = @b") > 0)
            Assert.Equal(1, count("SELECT COUNT(*) FROM TempGlobalGamings WHERE TicketOutBarcode = @b AND VenueId = @v AND TicketOutAmount = 1250 " &
                                  "AND TicketOutMachineNo = '208' AND Cmd = " & CInt(NMPApp.Tickets.Commands.Ticketout)))
            Assert.True(WaitFor(Function() IO.File.Exists(IO.Path.Combine(dir, "Archive", "Tickets_" & tag & ".csv"))))
            Assert.False(IO.File.Exists(IO.Path.Combine(dir, "Tickets_" & tag & ".csv")))
        Finally
            ws.StopMe()
            Db.Scalar("DELETE FROM AMConnections WHERE AMConnection_ID = @c", New SqlParameter("@c", con))
        End Try
    End Sub

    ''' <summary>
    ''' An EGM import spec (comma columns: GMID, floor number, game name, venue id; one header line): an EGM list in
    ''' its ImportDirectory becomes EGMs rows of the site whose VenueId is the registry's VenuePrefix plus the file's
    ''' venue id, and the file moves to the spec's ArchiveDirectory (ImportDirectory\ArchiveFiles), from the worker loop.
    ''' </summary>
    <Fact>
    Public Sub EgmListFileBecomesEgms()
        Dim tag = New Random().Next(10000000, 99999999).ToString() ' digits: machine numbers are made of it, and a hex one such as "77e165" reads as a number too large
        Dim reg As New NMPApp.AmRegistry
        reg.VenuePrefix = "vp-"
        Dim venue = "E" & tag
        Dim dir = NewFolder()
        Dim site = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                  "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()", New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", "vp-" & venue)))
        Dim spec = AddEgmImportSpec(dir, {NMPApp.EGMImportColumns.GMID, NMPApp.EGMImportColumns.Floor_Number, NMPApp.EGMImportColumns.Game_Name, NMPApp.EGMImportColumns.Venue_ID})
        Dim file = "Egms_" & tag & ".csv"
        IO.File.WriteAllLines(IO.Path.Combine(dir, file), {"GMID,Floor,Game,Venue", "71" & tag.Substring(0, 4) & ",101,Lucky Dragon," & venue, "72" & tag.Substring(0, 4) & ",102,Gold Coins," & venue})
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Dim count = Function(sql As String) CInt(Db.Scalar(sql, New SqlParameter("@s", site), New SqlParameter("@g", "71" & tag.Substring(0, 4))))
            Assert.True(WaitFor(Function() IO.File.Exists(IO.Path.Combine(dir, "ArchiveFiles", file))))
            Assert.False(IO.File.Exists(IO.Path.Combine(dir, file)))
            Assert.Equal(1, count("SELECT COUNT(*) FROM EGMs WHERE Site_ID = @s AND egmElectronicId = @g AND MachineID = '101' AND GameName = 'Lucky Dragon'"))
            Assert.Equal(2, count("SELECT COUNT(*) FROM EGMs WHERE Site_ID = @s AND MachineID IN ('101', '102')"))
        Finally
            ws.StopMe()
            Db.Scalar("DELETE FROM ImportCols WHERE ImportSpec_ID = @s", New SqlParameter("@s", spec))
            Db.Scalar("DELETE FROM ImportSpecs WHERE ImportSpec_ID = @s", New SqlParameter("@s", spec))
        End Try
    End Sub

    ''' <summary>
    ''' An EGM list line that names a link controller the site already has (its GMID and serial in the Link 1 columns):
    ''' the controller row becomes a Link machine with the line's serial.
    ''' </summary>
    <Fact>
    Public Sub EgmListLineUpdatesItsExistingController()
        Dim tag = New Random().Next(10000000, 99999999).ToString()
        Dim reg As New NMPApp.AmRegistry
        reg.VenuePrefix = "vp-"
        Dim venue = "L" & tag
        Dim dir = NewFolder()
        Dim site = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                  "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()", New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", "vp-" & venue)))
        Dim controller = "79" & tag.Substring(0, 4)
        Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineType, SerialNo, Site_ID) VALUES (@g, @t, 'OLD', @s)",
                  New SqlParameter("@g", controller), New SqlParameter("@t", CInt(NMPApp.MachineTypes.Slot)), New SqlParameter("@s", site))
        Dim spec = AddEgmImportSpec(dir, {NMPApp.EGMImportColumns.GMID, NMPApp.EGMImportColumns.Floor_Number, NMPApp.EGMImportColumns.Venue_ID, NMPApp.EGMImportColumns.Link1_ID, NMPApp.EGMImportColumns.Link1_Serial})
        Dim file = "Egms_" & tag & ".csv"
        IO.File.WriteAllLines(IO.Path.Combine(dir, file), {"GMID,Floor,Venue,Link,LinkSerial", "78" & tag.Substring(0, 4) & ",103," & venue & "," & controller & ",NEW"})
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Assert.True(WaitFor(Function() IO.File.Exists(IO.Path.Combine(dir, "ArchiveFiles", file))))
            Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM EGMs WHERE Site_ID = @s AND egmElectronicId = @g AND SerialNo = 'NEW' AND MachineType = @t",
                                           New SqlParameter("@s", site), New SqlParameter("@g", controller), New SqlParameter("@t", CInt(NMPApp.MachineTypes.Link)))))
        Finally
            ws.StopMe()
            Db.Scalar("DELETE FROM ImportCols WHERE ImportSpec_ID = @s", New SqlParameter("@s", spec))
            Db.Scalar("DELETE FROM ImportSpecs WHERE ImportSpec_ID = @s", New SqlParameter("@s", spec))
        End Try
    End Sub
End Class
