' Builds member-session totals for the IMEMberSessionBuilder3 contract through a single lazily
' created instance. Init must run before the session methods, because both read the site
' configuration it loads. GetSessionsBeforeCurrent fetches sessions from the start of the trading
' day that holds the card-in time. GettotalsExBreaks reduces such a list to its latest run of
' sessions separated by gaps within a break allowance, then passes them and their EGMs to the
' session total builder. A nested helper holds adjustments applied to the last session of a list.
Partial Public Class ServiceFuncs
    Public Class TempSessionBuilder3
        Implements NMPApp.MemSess.IMEMberSessionBuilder3

        Protected _cfg As DAL.OBJ.SiteConfigSetting
        Private Shared _inst As TempSessionBuilder3
        Private _lstSessionsInPeriod As IList
        Public Shared ReadOnly Property Inst As TempSessionBuilder3
            Get

                If _inst Is Nothing Then
                    _inst = New TempSessionBuilder3

                End If
                Return _inst
            End Get
        End Property
        Private Sub New()
        End Sub

        Public Sub Init()
            _cfg = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig
        End Sub
        Public Function GetSessionsBeforeCurrent(ByVal tms As NMPApp.MemSess.IMemberSession) As System.Collections.IList Implements NMPApp.MemSess.IMEMberSessionBuilder3.GetSessionsBeforeCurrent
            Dim tstart As Date
            tstart = tms.CardTimeStart
            Dim dt As Date
            ' The trading day starts at the configured opening time. Example: with opening at
            ' 06:00, a card-in at 03:30 on the 5th counts from 06:00 on the 4th, and one at 09:00
            ' counts from 06:00 on the 5th.
            If tstart.TimeOfDay < _cfg.OpeningTimeofDay Then
                dt = tms.CardTimeStart.Date.AddDays(-1) + _cfg.OpeningTimeofDay
            Else
                dt = tms.CardTimeStart.Date + _cfg.OpeningTimeofDay
            End If
            Return DAL.Serv.TempMemSessDirectSv.Inst.ZGetAfterUptoTms2(tms, dt)
        End Function


        Public Function GettotalsExBreaks(breakminutes As Integer, lst As System.Collections.IList) As NMPApp.ISessionWithStartEnd Implements NMPApp.MemSess.IMEMberSessionBuilder3.GettotalsExBreaks
            Dim finallst As List(Of DAL.OBJ.TempMemSessDirect) = New List(Of DAL.OBJ.TempMemSessDirect)
            Dim lasttsd As NMPApp.MemSess.IMemberSession = Nothing
            Dim tms As NMPApp.MemSess.IMemberSession
            Dim ctr As Integer = 0
            For Each tms In lst
                ' Only carded-out sessions and the final list entry take part. Each joins the
                ' current run when it starts before the previous finish plus breakminutes;
                ' otherwise the run restarts from it. WasAdded stops the previous session being
                ' added twice. Example: with 15 minutes and a previous finish at 10:00, a start at
                ' 10:10 joins, but one at 10:20 restarts.
                If ctr = lst.Count - 1 Or tms.HasCardOut Then
                    If lasttsd IsNot Nothing Then
                        If tms.CardTimeStart < lasttsd.CardTimeFinish.AddMinutes(breakminutes) Then
                            If Not lasttsd.WasAdded Then
                                finallst.Add(lasttsd)
                            End If
                            finallst.Add(tms)
                            tms.WasAdded = True
                        Else
                            finallst.Clear()
                            tms.WasAdded = True
                            finallst.Add(tms)
                        End If
                    Else
                        finallst.Add(tms)
                        tms.WasAdded = True
                    End If
                    lasttsd = tms
                End If
                ctr += 1

            Next
            Dim lstegm As List(Of NMPApp.PlaySafe.IEGM) = New List(Of NMPApp.PlaySafe.IEGM)
            For Each tsd In finallst
                ' Sessions whose EGM cannot be found still count toward the totals but add no EGM
                ' to the list.
                Dim pm As DAL.OBJ.EGM = SI._EgmPkGetter.Getegm(tsd.EGM_ID)
                If Not IsNothing(pm) Then
                    lstegm.Add(pm)
                End If
            Next
            Return SessionTotalBuilder.Inst.GetTotalsFromList(finallst, lstegm, NMPApp.MultiSessionStat.NotSet)
        End Function

        Private Class sholder
            Private _last As DAL.OBJ.TempMemSessDirect
            Private _count As Integer
            Public Sub New(ByVal count As Integer)
                _count = count
            End Sub
            Friend Function GetElectronic(ByVal tsd As DAL.OBJ.TempMemSessDirect, ByVal i As Integer) As Long
                ' For the last index, electronic funds in equal to the previous session's funds
                ' out counts as zero. Example: previous out 200 and last in 200 give 0.
                If i = _count - 1 AndAlso Not IsNothing(_last) AndAlso _last.Funds_Out = tsd.ElectronicFundsIn Then

                    Return 0
                End If
                Return tsd.ElectronicFundsIn
            End Function
            Friend Function GetTicketed(ByVal tsd As DAL.OBJ.TempMemSessDirect, ByVal i As Integer) As Long
                If i = _count - 1 AndAlso Not IsNothing(_last) AndAlso _last.Funds_Out = tsd.TicketedFundsIn Then
                    Return 0
                End If
                Return tsd.TicketedFundsIn
            End Function
            Friend Function GetNetTotal(ByVal tsd As DAL.OBJ.TempMemSessDirect, ByVal i As Integer) As Long

                ' The last session keeps its full funds in. Earlier ones are netted: in 500 and
                ' out 200 give 300.
                If i = _count - 1 Then Return tsd.TotalFundsin
                Return tsd.TotalFundsin - tsd.Funds_Out


            End Function
            Public Sub SetPrevious(ByVal tsd As DAL.OBJ.TempMemSessDirect)
                _last = tsd
            End Sub
        End Class
    End Class


End Class
