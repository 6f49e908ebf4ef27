' `Mss` is a light `IMemberSessionEx` filled from `WGDMS` rows. `addWG` takes the card start time
' from the row at index 0 of the list. It takes the finish and last update times from the row at
' the last index, and the first update time from the first row passed in. Equality compares the
' wrapped rows' `Session_ID`. Several interface members return fixed defaults.
Imports LorbeZo.ReportObjects.MemberSessions
Imports CR
Imports NMPApp


Namespace Reportmakers
    Public Class SessReportMaker

        Public Class Mss
            Implements NMPApp.MemSess.IMemberSessionEx

            Public Sub New()
                ' The default Date serves as the "unset" marker that `addWG` checks.
                FirstUpdateTime = New Date
            End Sub

            Public Sub New(wgd As WGDMS, lst As IList)
                _wgd = wgd
                FirstUpdateTime = New Date
                addWG(wgd, lst)

            End Sub

            Public Sub addWG(wgd As WGDMS, lst As IList)
                ' Positions come from `IndexOf`, so a row not in the list (-1) sets neither time.
                ' In a one-row list, that row sets both start and finish.
                If lst.IndexOf(wgd) = 0 Then
                    CardTimeStart = wgd.UpdateTime
                End If

                If lst.IndexOf(wgd) = lst.Count - 1 Then
                    CardTimeFinish = wgd.UpdateTime
                    LastWGDUpdateTime = wgd.UpdateTime
                End If

                ' If the row's own time is the default Date, the field stays unset and a later row
                ' fills it.
                If FirstUpdateTime = New Date Then FirstUpdateTime = wgd.UpdateTime
            End Sub

            Private _wgd As WGDMS

            Public Overrides Function Equals(obj As Object) As Boolean
                Dim other = TryCast(obj, Mss)
                Return other IsNot Nothing AndAlso
              _wgd.Session_ID = other._wgd.Session_ID
            End Function

            ''' <summary>
            ''' The hash comes from the wrapped row's default hash code. The product is kept in a
            ''' Long, since it is about 3.25e17 and would overflow an Integer; `Long.GetHashCode`
            ''' then folds it back to an Integer.
            ''' </summary>
            Public Overrides Function GetHashCode() As Integer
                Dim hashCode As Long = -213883600
                hashCode = hashCode * -1521134295 + EqualityComparer(Of WGDMS).Default.GetHashCode(_wgd)
                Return hashCode.GetHashCode
            End Function

            Public Property CardTimeStart As Date Implements NMPApp.MemSess.IMemberSessionEx.CardTimeStart
            Public Property CardTimeFinish As Date Implements NMPApp.MemSess.IMemberSessionEx.CardTimeFinish
            Public Property MemberName As String = "" Implements NMPApp.MemSess.IMemberSessionEx.MemberName
            Public Property MemberId As String = "" Implements NMPApp.MemSess.IMemberSessionEx.MemberId
            Public Property CardOutTime As Date Implements NMPApp.MemSess.IMemberSessionEx.CardOutTime
            Public Property NetTotalFundsInd As Double Implements NMPApp.MemSess.IMemberSessionEx.NetTotalFundsInd
            Public ReadOnly Property NetWinLoss As Long Implements NMPApp.MemSess.IMemberSessionEx.NetWinLoss
            ''' <summary>
            ''' Like `NetWinLoss`, which is never assigned, this always yields 0.
            ''' </summary>
            Public ReadOnly Property TotaFundsIn As Long Implements NMPApp.MemSess.IMemberSessionEx.TotaFundsIn
                Get
                    Return 0
                End Get


            End Property
            Private _Funds_Out As Long
            Public Property FundsOut As Long Implements NMPApp.MemSess.IMemberSessionEx.FundsOut
                Get
                    Return _Funds_Out
                End Get
                Set(value As Long)
                    _Funds_Out = value
                End Set
            End Property
            Public Property TempMember_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.TempMember_ID
            Public Property EGM_ID As Integer Implements NMPApp.MemSess.IMemberSessionEx.EGM_ID
            Public Property MemberSession_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.MemberSession_ID
            ''' <summary>
            ''' The empty getter returns False.
            ''' </summary>
            Public ReadOnly Property HasCardOut As Boolean Implements NMPApp.MemSess.IMemberSessionEx.HasCardOut
                Get

                End Get
            End Property
            Public Property LastWatchGroupData_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.LastWatchGroupData_ID

            Public Property LastWGDUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.LastWGDUpdateTime

            Public Property TimedOutLowCashable As Boolean Implements NMPApp.MemSess.IMemberSessionEx.TimedOutLowCashable
            Public Property FirstUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.FirstUpdateTime
        End Class


    End Class


End Namespace
