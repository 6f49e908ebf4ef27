Imports System.Data.SqlClient
Imports System.Net.Sockets

''' <summary>
''' Builds a site with machines 301 and 302 and a file-type ticket connection watching a temporary
''' directory, then starts the service and sends four meter-reading frames over TCP so that 301
''' records 12.50 handpay/voucher out and 302 records 12.50 non-electronic funds in. It waits until
''' both meter rows exist, drops a one-line ticket CSV into the directory, and then waits for a
''' TempGlobalGamings row that joins the barcode to both meter rows. StartService and SendFrame come
''' from SiteCollectorTests, and WaitFor comes from FileImportTests. The Finally block stops the
''' service and then removes the connection row.
''' </summary>
Public Class TicketTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this set-up runs before every test in the
    ''' class.
    ''' </summary>
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' A 12.50 ticket printed at machine 301 (its meters show 12.50 handpay/voucher out) and inserted at machine 302
    ''' (12.50 non-electronic funds in) comes in the site's ticket file as a ticket-in line: the worker loop's ticket
    ''' check joins the ticket row to both machines' meter records.
    ''' </summary>
    <Fact>
    Public Sub TicketPrintedAtOneMachineAndInsertedAtAnotherIsMatched()
        ' The range 10000000–99999999 always gives exactly eight digits, so tag.Substring(0, 5) in
        ' gmid never runs short.
        Dim tag = New Random().Next(10000000, 99999999).ToString() ' digits: machine numbers are made of it, and a hex one such as "77e165" reads as a number too large
        Dim venue = "T" & tag
        ' The import directory belongs to this run alone, so the file map below only sees the
        ' ticket file this test writes.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "CyroRo.Tickets." & tag)
        IO.Directory.CreateDirectory(dir)
        ' SCOPE_IDENTITY comes back as a decimal, so CInt turns it into the new Site_ID.
        Dim site = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                  "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()", New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue)))
        ' The machines inserted below need a group, and this default group at the site serves as
        ' their MachineGroup_ID.
        Dim mg = CInt(Db.Scalar("INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (9, 1, @s, 'Slots'); SELECT SCOPE_IDENTITY()", New SqlParameter("@s", site)))
        ' The electronic id is the machine number followed by the tag's first five digits; for
        ' example, tag 12345678 gives "30112345" for machine 301.
        Dim gmid = Function(m As String) m & tag.Substring(0, 5)
        ' MachineID holds the bare number ("301"), which the ticket line names zero-padded as
        ' 000301. Both machines exist, last updated 20 minutes ago, before the service starts.
        For Each m In {"301", "302"}
            Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, IsActive, Site_ID, updatedTime, CreationTime) VALUES (@e, @m, 9, @g, 1, @s, @d, @d)",
                      New SqlParameter("@e", gmid(m)), New SqlParameter("@m", m), New SqlParameter("@g", mg), New SqlParameter("@s", site), New SqlParameter("@d", Now.AddMinutes(-20)))
        Next
        ' The file map points the import at dir with the pattern *.csv, which matches the Tickets_
        ' file written later.
        Dim map = CInt(Db.Scalar("INSERT INTO AMCFileMapInfos (ImportDirectory, ImportFilePattern, DefaultNotifyType, StartLine, Site_ID, ArchiveDeletionDays) " &
                                 "VALUES (@d, '*.csv', 0, 1, @s, 0); SELECT SCOPE_IDENTITY()", New SqlParameter("@d", dir), New SqlParameter("@s", site)))
        ' The DateFormat here matches the yyyy-MM-dd HH:mm:ss format of the Time column in the
        ' ticket file. The row stays enabled until the Finally block deletes it.
        Dim con = CInt(Db.Scalar("INSERT INTO AMConnections (AMName, ConType, DateFormat, Enabled, AMCFileMapInfo_ID) VALUES ('0 Ticket files', @c, 'yyyy-MM-dd HH:mm:ss', 1, @m); SELECT SCOPE_IDENTITY()",
                                 New SqlParameter("@c", CInt(NMPApp.ConnectionTypes.File)), New SqlParameter("@m", map)))
        ' The barcode is random per run, so the join count below only finds this test's row.
        Dim barcode = "4797" & CStr(New Random().Next(10000000, 99999999))
        ' Returns the newest meter row of the machine whose given column is 1250 (12.50 in cents),
        ' or DBNull while there is none. Each call queries the database again.
        Dim meterRow = Function(m As String, col As String) Db.Scalar("SELECT MAX(MeterData_ID) FROM AACurrentMeterData WHERE " & col & " = 1250 AND EGM_ID = " &
                                                                      "(SELECT EGM_ID FROM EGMs WHERE egmElectronicId = @e)", New SqlParameter("@e", gmid(m)))
        Dim port As Integer
        ' StartService picks a free port and hands it back through the ByRef argument.
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Using c As New TcpClient("127.0.0.1", port)
                ' Each machine's first reading is its base (301 holds 12.50 credit); the second moves its meters by the ticket.
                Dim play = ",""protocol.GamePlay.Credit.Turnover"":1000,""protocol.GamePlay.NonMonetary.GamesPlayedCount"":10,""protocol.Credit.Credit.Cashable"":"
                ' Each entry pairs a machine number with the tail of its JSON; play ends on the
                ' Cashable key, so the tail supplies the value. Traced: 301 goes from 1250
                ' cashable to 0 plus 1250 handpay/voucher, and 302 goes from 0 to 1250 cashable
                ' plus 1250 non-electronic in, while turnover stays at 1000.
                Dim frames = {({"301", play & "1250"}), ({"302", play & "0"}),
                               ({"301", play & "0,""protocol.FundsOut.Credit.HandpayAndVoucher"":1250"}), ({"302", play & "1250,""protocol.FundsIn.Debit.NonElectronic"":1250"})}
                For i = 0 To 3
                    ' The 1.5 s pause separates the two base readings in time from the two
                    ' readings that move the meters.
                    If i = 2 Then Threading.Thread.Sleep(1500)
                    Dim r = frames(i)
                    ' The same electronic id goes in both the top-level and the from. keys,
                    ' stamped with the current time.
                    Assert.Equal(CByte(6), SiteCollectorTests.SendFrame(c, "{""MsgTypeName"":""MeterReading"",""VenueId"":""" & venue & """,""egmElectronicId"":""" & gmid(r(0)) & """," &
                                 """from.venueId"":""" & venue & """,""from.egmElectronicId"":""" & gmid(r(0)) & """,""from.updatedTime"":""" &
                                 Now.ToString("dd/MM/yyyy HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & """" & r(1) & "}"))
                Next
            End Using
            ' The ticket file is written only after both meter rows exist; otherwise its line
            ' could be read while there is nothing yet to join it to.
            Assert.True(FileImportTests.WaitFor(Function() Not IsDBNull(meterRow("301", "HandpayAndVoucher")) AndAlso Not IsDBNull(meterRow("302", "Debit_Non_Electronic"))))
            ' The file has a header plus one ticket line: printed at 000301 and inserted at 000302
            ' for 12.50.
            IO.File.WriteAllLines(IO.Path.Combine(dir, "Tickets_" & tag & ".csv"),
                                  {"Time,Barcode,Machine,Amount,InMachine", Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "," & barcode & ",000301,12.50,000302"})
            ' Counts this barcode's rows that have BothFound = 1 and whose in/out meter ids equal
            ' the rows meterRow finds now.
            Dim joined = Function() CInt(Db.Scalar("SELECT COUNT(*) FROM TempGlobalGamings WHERE TicketOutBarcode = @b AND BothFound = 1 AND MeterData_IDIn = @i AND MeterData_IDOut = @o",
                                                   New SqlParameter("@b", barcode), New SqlParameter("@i", meterRow("302", "Debit_Non_Electronic")), New SqlParameter("@o", meterRow("301", "HandpayAndVoucher"))))
            Assert.True(FileImportTests.WaitFor(Function() joined() = 1))
        Finally
            ' The service is stopped before the enabled file connection is deleted, so no later
            ' service in the shared database picks that connection up.
            ws.StopMe()
            Db.Scalar("DELETE FROM AMConnections WHERE AMConnection_ID = @c", New SqlParameter("@c", con))
        End Try
    End Sub
End Class
