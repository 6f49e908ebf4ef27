Imports System.Data.SqlClient
Imports System.Net.Sockets

''' <summary>
''' The service keeps each machine's last meter reading (AALastMeterData) over a stop and start: the first reading after
''' a start is stored as what the meters moved since the last one before it. After an outage (the last run time more than
''' 30 minutes back) that first reading is checked with the interrupted limits.
''' </summary>
Public Class ServiceRestartTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private ReadOnly _venue As String = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly _a As String = New Random().Next(10000000, 50000000).ToString()
    Private ReadOnly _b As String = New Random().Next(50000000, 99999999).ToString()
    Private _site As Integer

    Private Sub NewSite()
        _site = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                               "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()",
                               New SqlParameter("@n", "Site " & _venue), New SqlParameter("@v", _venue)))
    End Sub

    ' Runs the service, sends each (machine, games played) reading 1.5 s apart, waits until done says so, stops it.
    Private Sub Run(done As Func(Of Boolean), ParamArray readings() As Tuple(Of String, Integer))
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Using c As New TcpClient("127.0.0.1", port)
                For Each r In readings
                    Dim json = "{""MsgTypeName"":""MeterReading"",""VenueId"":""" & _venue & """,""egmElectronicId"":""" & r.Item1 & """," &
                               """from.venueId"":""" & _venue & """,""from.egmElectronicId"":""" & r.Item1 & """," &
                               """from.updatedTime"":""" & SiteCollectorTests.UpdatedTime() & """," &
                               """protocol.GamePlay.Credit.Turnover"":" & (100 * r.Item2) & ",""protocol.GamePlay.Debit.GameAndSAPWon"":" & (50 * r.Item2) & "," &
                               """protocol.GamePlay.NonMonetary.GamesPlayedCount"":" & r.Item2 & ",""protocol.Credit.Credit.Cashable"":100000}"
                    Assert.Equal(CByte(6), SiteCollectorTests.SendFrame(c, json))
                    Threading.Thread.Sleep(1500)
                Next
            End Using
            Dim waited = 0
            While Not done() AndAlso waited < 20000
                Threading.Thread.Sleep(500) : waited += 500
            End While
        Finally
            ws.StopMe()
        End Try
    End Sub

    ' The games of the machine's watch-group rows (what each stored reading moved), in order.
    Private Function Games(machine As String) As String
        Dim egm = CInt(Db.Scalar("SELECT EGM_ID FROM EGMs WHERE Site_ID = @s AND egmElectronicId = @m", New SqlParameter("@s", _site), New SqlParameter("@m", machine)))
        Dim list As New List(Of String)
        Using con = Db.Connect()
            Using cmd As New SqlCommand("SELECT Games_Played FROM WatchGroupDatas WHERE EGM_ID = @e ORDER BY WatchGroupData_ID", con)
                cmd.Parameters.AddWithValue("@e", egm)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        list.Add(rd(0).ToString())
                    End While
                End Using
            End Using
        End Using
        Return String.Join(",", list)
    End Function

    Private Function LastMeterRows() As Integer
        Return CInt(Db.Scalar("SELECT COUNT(*) FROM AALastMeterData WHERE EGM_ID IN (SELECT EGM_ID FROM EGMs WHERE Site_ID = @s)", New SqlParameter("@s", _site)))
    End Function

    <Fact>
    Public Sub FirstReadingsAfterARestartAreStoredAsDifferencesFromBeforeIt()
        NewSite()
        Run(Function() Games(_a) = "150" AndAlso LastMeterRows() = 2, Tuple.Create(_a, 10), Tuple.Create(_b, 20), Tuple.Create(_a, 160))
        Run(Function() Games(_b) <> "", Tuple.Create(_a, 310), Tuple.Create(_b, 27))
        Assert.Equal("150,150", Games(_a))
        Assert.Equal("7", Games(_b))
    End Sub

    <Fact>
    Public Sub AfterAnOutageAFirstReadingOverTheInterruptedLimitsIsNoDifference()
        NewSite()
        Run(Function() LastMeterRows() = 2, Tuple.Create(_a, 10), Tuple.Create(_b, 20))
        Db.Scalar("UPDATE SiteConfigSettings SET LastRunTime = @t", New SqlParameter("@t", Now.AddHours(-2)))
        ' A +150 games is over the 100 games of an interrupted run (taken as the machine's restart); B +7 and A's next +5 are not.
        Run(Function() Games(_a) <> "" AndAlso Games(_b) <> "", Tuple.Create(_a, 160), Tuple.Create(_b, 27), Tuple.Create(_a, 165))
        Assert.Equal("5", Games(_a))
        Assert.Equal("7", Games(_b))
    End Sub

    ''' <summary>
    ''' A machine with two stored sessions (TempSess, as a reset leaves them): after a start its readings go to the
    ''' latest one, the row of the highest key.
    ''' </summary>
    <Fact>
    Public Sub ReadingsAfterARestartGoToTheMachinesLatestSession()
        NewSite()
        Run(Function() Games(_a) = "10", Tuple.Create(_a, 10), Tuple.Create(_a, 20))
        Dim egm = CInt(Db.Scalar("SELECT EGM_ID FROM EGMs WHERE Site_ID = @s AND egmElectronicId = @m", New SqlParameter("@s", _site), New SqlParameter("@m", _a)))
        Dim latest = CLng(Db.Scalar("INSERT INTO Sessions (FirstUpdate, LastUpdate, LastPrevUpdate, EGM_ID, ResetNo) SELECT FirstUpdate, LastUpdate, LastPrevUpdate, EGM_ID, ResetNo FROM TempSess WHERE EGM_ID = @e; SELECT SCOPE_IDENTITY()",
                                    New SqlParameter("@e", egm)))
        ' A machine of the venue that has not reported yet (no session).
        Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineType, MachineGroup_ID, Site_ID) SELECT @b, MachineType, MachineGroup_ID, Site_ID FROM EGMs WHERE EGM_ID = @e",
                  New SqlParameter("@b", _b), New SqlParameter("@e", egm))
        Db.Scalar("INSERT INTO TempSess (FirstUpdate, LastUpdate, LastPrevUpdate, EGM_ID, ResetNo, Session_ID, LongSession_ID) SELECT FirstUpdate, LastUpdate, LastPrevUpdate, EGM_ID, ResetNo, @l, @l FROM TempSess WHERE EGM_ID = @e",
                  New SqlParameter("@l", latest), New SqlParameter("@e", egm))
        Run(Function() Games(_a) = "10,10", Tuple.Create(_a, 30))
        Assert.Equal(latest, CLng(Db.Scalar("SELECT Session_ID FROM WatchGroupDatas WHERE EGM_ID = @e ORDER BY WatchGroupData_ID DESC", New SqlParameter("@e", egm))))
    End Sub
End Class
