''' <summary>
''' Getwgds converts the report WGD rows in the shared WGLIst into WatchGroupData objects, copying
''' counters field by field. Cash_In becomes ticketed funds in plus cash in, and UpdateTime is
''' shifted one year forward. An instance carries only the TestString set in its constructor.
''' </summary>
Public Class TestData
    Public Shared WGLIst As New List(Of LorbeZo.ReportObjects.WGD)
    Public Sub New()
        TestString = "Test String"
    End Sub

    Public Property TestString

    Public Shared Function Getwgds() As List(Of DAL.OBJ.WatchGroupData)
        Dim ret As New List(Of DAL.OBJ.WatchGroupData)
        Dim wgd As DAL.OBJ.WatchGroupData
        For Each testwgd As LorbeZo.ReportObjects.WGD In WGLIst
            wgd = New DAL.OBJ.WatchGroupData
            wgd.IEgm_Parent = testwgd.EGM_Parent
            wgd.Turnover = testwgd.Turnover
            With testwgd
                wgd.GameAndSAPWon = .GameAndSAPWon
                wgd.GamesPlayed = .Games_Played
                wgd.FundsOut = .Funds_Out
                wgd.ElectronicFundsIn = .ElectronicFundsIn
                wgd.Cash_In = .TicketedFundsIn + .Cash_In
                wgd.UpdateTime = .UpdateTime.AddYears(1)
                wgd.Cashable = .Cashable
            End With
            ret.Add(wgd)
        Next
        Return ret
    End Function

End Class
