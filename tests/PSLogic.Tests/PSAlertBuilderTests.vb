Imports PSDAL.OBJ

' PSAlertBuilder against the SQL Server stand-in (stubs/SqlServer, port in BACKEND_SQL_PORT, login
' BACKEND_SQL_USER / BACKEND_SQL_PASSWORD or sa / StandIn#1): the rules are PSAlerts rows, a raised alert
' is a PSAlertDatas row and the member's "already sent" mark a PSMemberAlertsSents row.
Public Class PSAlertBuilderTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. It points the
    ''' shared PsSettings at the server named by the environment and empties the sent marks, raised
    ''' alerts and rules, so each test starts with no rules.
    ''' </summary>
    Public Sub New()
        Dim port = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
        ' Fails with a message naming the variable rather than with a connection timeout.
        Assert.False(String.IsNullOrEmpty(port), "BACKEND_SQL_PORT is not set: start stubs/SqlServer first")
        With PSApp.PsSettings.Inst
            .ServerName = "127.0.0.1," & port
            .Database = "ValraNia"
            ' If with two arguments uses the variable when it is set, and the default login
            ' otherwise.
            .User_Id = If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa")
            .Password = If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1")
            .UseWindowsAuthentication = False
        End With
        PSDAL.Serv.PSAlertSv.Inst.Executesql("DELETE FROM PSMemberAlertsSents; DELETE FROM PSNMAlertsSents; DELETE FROM PSAlertDatas; DELETE FROM PSAlerts")
    End Sub

    ''' <summary>
    ''' Rules apply to all machine types and carded play unless setup changes them; SaveMe writes
    ''' the row, which the builder sees only after Init or Refresh.
    ''' </summary>
    Private Shared Sub AddRule(type As AlertTypes, name As String, setup As Action(Of PSAlert))
        Dim r As New PSAlert With {.AlertType = type, .AlertName = name, .MachineType = MachineAlertTypes.All, .CardedUncarded = PSApp.IsCardedPlay.Carded}
        setup(r)
        r.SaveMe()
    End Sub

    ''' <summary>
    ''' A member carded in at the machine for the given minutes, with the session's meters in cents.
    ''' </summary>
    Private Shared Function Input(memberId As String, minutes As Integer, fundsIn As Long, Optional turnover As Long = 0, Optional won As Long = 0, Optional games As Long = 0) As PSAlertBuilder._InputDataBase
        ' LastWGDUpdateTime is start plus minutes, about Now, so the session spans exactly
        ' minutes; 60 gives the 3600 seconds asserted below.
        Dim start = Now.AddMinutes(-minutes)
        ' The hash masked to its low 16 bits gives 0 to 65535, a non-negative id used as both
        ' TempMember_ID and MemberSession_ID.
        Dim tempMemberId = CLng(memberId.GetHashCode() And &HFFFF)
        Dim s As New TSession With {.TempMember_ID = tempMemberId, .MemberSession_ID = tempMemberId, .CardTimeStart = start, .LastWGDUpdateTime = start.AddMinutes(minutes),
            .Cash_In = fundsIn, .TotalFundsIn = fundsIn, .Turnover = turnover, .GameAndSAPWon = won, .GamesPlayed = games}
        Dim m As New TMember With {.MemberId = memberId, .CardTime = start}
        Return PSAlertBuilder._InputDataBase.GetMemberInputData(New TEgm, s, MultiSessionStat.Inactive, m, Nothing)
    End Function

    <Fact>
    Public Sub FundsInAlertIsRaisedAndStoredOncePerMember()
        AddRule(AlertTypes.FundsIn, "Funds in 500", Sub(r) r.MaxFundsIn = 500)
        PSAlertBuilder.inst.Init()

        ' Meters are in cents: 49999 is below 500.00, while 50000 reaches it and raises the alert,
        ' so the threshold counts as reached when equal.
        Assert.Null(PSAlertBuilder.inst.CheckAlert(AlertTypes.FundsIn, Input("M1", 5, 49999), Nothing))
        Dim a = PSAlertBuilder.inst.CheckAlert(AlertTypes.FundsIn, Input("M2", 5, 50000), Nothing)
        Assert.NotNull(a)
        Assert.Equal("Funds in 500", a.AlertName)
        ' A window of an hour either side of now catches the row just stored.
        Dim rows = PSDAL.Serv.PSAlertDataSv.Inst.GetAlerts(Of PSAlertData)(Now.AddHours(-1), Now.AddHours(1))
        Assert.Equal("M2", Assert.Single(rows).MemberId)
        Assert.Equal(50000L, rows(0).Funds_In)
        ' The member was told at this level: no second alert, also after a restart (Init reads the sent marks).
        PSAlertBuilder.inst.Init()
        ' Init reads the stored sent marks, so M2 at 60000 gets no second alert.
        Assert.Null(PSAlertBuilder.inst.CheckAlert(AlertTypes.FundsIn, Input("M2", 6, 60000), Nothing))
    End Sub

    <Fact>
    Public Sub TimeAtMachineAlertIsRaisedFromTheThreshold()
        AddRule(AlertTypes.TimeAtMachine, "Hour at machine", Sub(r) r.MaxMinutesAtMachine = 60)
        PSAlertBuilder.inst.Init()

        ' 59 minutes stays below the 60-minute threshold; 60 reaches it.
        Assert.Null(PSAlertBuilder.inst.CheckAlert(AlertTypes.TimeAtMachine, Input("T1", 59, 100), Nothing))
        Dim a = PSAlertBuilder.inst.CheckAlert(AlertTypes.TimeAtMachine, Input("T2", 60, 100), Nothing)
        Assert.NotNull(a)
        Assert.Equal(3600L, a.TotalTimatMachineSeconds)
        Assert.Equal("T2", a.MemberId)
    End Sub

    <Fact>
    Public Sub LossAlertNeedsRatioTimeGamesAndMinimumLoss()
        AddRule(AlertTypes.LossRatio, "Loss half", Sub(r)
                                                      r.LossToFundsInRatioThreshold = 0.5
                                                      r.MaxMinutesAtMachine = 10
                                                      r.GamesPlayedThreshold = 20
                                                      r.MinLossAmountThresholdDec = 10
                                                  End Sub)
        PSAlertBuilder.inst.Init()

        ' 40 % lost; then 80 % but only 20 games; then 80 % lost of 5.00 (below the 10.00 minimum loss).
        Assert.Null(PSAlertBuilder.inst.CheckAlert(AlertTypes.LossRatio, Input("L1", 30, 10000, 20000, 16000, 50), Nothing))
        ' The ratio is 0.8 over 30 minutes, but 20 games does not pass GamesPlayedThreshold 20,
        ' while 50 games below does.
        Assert.Null(PSAlertBuilder.inst.CheckAlert(AlertTypes.LossRatio, Input("L2", 30, 10000, 20000, 12000, 20), Nothing))
        ' (1000 - 600) / 500 = 0.8, but the loss of 400 cents is under the 10.00 minimum.
        Assert.Null(PSAlertBuilder.inst.CheckAlert(AlertTypes.LossRatio, Input("L3", 30, 500, 1000, 600, 50), Nothing))
        Dim a = PSAlertBuilder.inst.CheckAlert(AlertTypes.LossRatio, Input("L4", 30, 10000, 20000, 12000, 50), Nothing)
        Assert.NotNull(a)
        ' (20000 - 12000) / 10000 = 0.8, compared to 3 decimal places.
        Assert.Equal(0.8, a.Loss_Percentage, 3)
    End Sub

    <Fact>
    Public Sub RefreshReadsNewFundsOutRules()
        ' No rules are stored yet, so no funds-out rule is enabled.
        PSAlertBuilder.inst.Init()
        Assert.False(PSAlertBuilder.inst.HasFundsoutAlertsEnabled)
        AddRule(AlertTypes.FundsOut, "Funds out 1500", Sub(r) r.FundsOutThreshhold = 1500)
        ' Refresh reads the rule added after Init.
        PSAlertBuilder.inst.Refresh()

        Assert.True(PSAlertBuilder.inst.HasFundsoutAlertsEnabled)
        ' 149999 cents is below 1500.00; 150000 reaches it.
        Assert.Null(PSAlertBuilder.inst.CheckFundsOutAlert(New TSession With {.FundsOut = 149999}, New TEgm))
        Assert.Equal("Funds out 1500", PSAlertBuilder.inst.CheckFundsOutAlert(New TSession With {.FundsOut = 150000}, New TEgm).Alert.AlertName)
    End Sub
End Class
