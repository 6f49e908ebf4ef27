' Accumulates one or more PresMemberSession records into a single summary row. AddTms scales each
' money counter down by 100 as it adds it, sums games and time at machine, and keeps the name and
' ids of the last session added. Site name and machine type come from the EGM of the session
' passed to the constructor, or from settable fallbacks when the summary is built empty.
Namespace DebugViews
    Public Class ReportMemSessSum


        Private Property EGM_Parent As DAL.OBJ.EGM

        Public Sub New()
        End Sub

        Public Sub New(tms As PresMemberSession)
            ' Only this constructor sets the EGM, so later AddTms calls never change where site
            ' name and machine type come from.
            EGM_Parent = tms.EGM_Parent
            AddTms(tms)
        End Sub

        Public Sub AddTms(tms As PresMemberSession)
            With tms
                Me.MemberName = .MemberName
                Me.Games_Played += .GamesPlayed
                ' Each value is scaled as it is added, so the stored totals are already in whole
                ' units and must not be divided again.
                Me.GameAndSAPWon += .GameAndSAPWon / 100
                Me.Cash_In += .Cash_In / 100
                Me.ElectronicFundsIn += .ElectronicFundsIn / 100
                Me.TicketedFundsIn += .TicketedFundsIn / 100
                Me.Funds_Out += .Funds_Out / 100
                Me.TicketsOut += .TicketsOut / 100
                Me.Turnover += .Turnover / 100
                Me.MemberId = .MemberId
                Me.TempMember_ID = .TempMember_ID
                Me.TimeatMachine += .TimeAtMachine
            End With
        End Sub

        Public Property TimeatMachine As TimeSpan
        Public Property TAMMillisecs As Double
            Get
                Return TimeatMachine.TotalMilliseconds
            End Get
            Set(value As Double)
                ' CLng rounds to the nearest whole millisecond before the tick conversion, e.g.
                ' 1500.4 gives 1500 ms, or 15,000,000 ticks.
                TimeatMachine = New TimeSpan(CLng(value) * TimeSpan.TicksPerMillisecond)
            End Set
        End Property

        Public Property AverageBet As Double
            Get
                ' Turnover is already scaled, so 25.00 over 10 games gives 2.5, and zero games
                ' gives 0. The setter discards values.
                Select Case Games_Played
                    Case 0
                        Return 0
                    Case Else
                        Return Turnover / Games_Played
                End Select
            End Get
            Set(value As Double)

            End Set
        End Property

        Private _SiteName As String = ""
        Private _MachineType As NMPApp.MachineTypes = NMPApp.MachineTypes.Linked

        Public Property SiteName As String
            Get
                ' An attached EGM overrides the stored name; the setter matters only for summaries
                ' built without a session.
                If EGM_Parent IsNot Nothing Then
                    Return EGM_Parent.SiteName
                End If
                Return _SiteName
            End Get
            Set(value As String)
                _SiteName = value
            End Set
        End Property
        Public Property MachineType As NMPApp.MachineTypes
            Get
                If EGM_Parent IsNot Nothing Then Return EGM_Parent.MachineType
                Return _MachineType
            End Get
            Set(value As NMPApp.MachineTypes)
                _MachineType = value
            End Set
        End Property

        Public ReadOnly Property NetFunds As Double

            Get
                ' Both sides were scaled in AddTms, so this is whole units, negative when more was
                ' bet than won.
                Return GameAndSAPWon - Turnover
            End Get
        End Property
        Public ReadOnly Property TimeatMachinestring As String

            Get
                Return TimeatMachine.hhmmssString
            End Get
        End Property

        Public Overridable Property Games_Played As Double
        Public Overridable Property Cash_In As Double
        Public Overridable Property ElectronicFundsIn As Double
        Public Overridable Property TicketedFundsIn As Double
        Public Overridable Property Funds_Out As Double
        Public Overridable Property Turnover As Double
        Public Overridable Property GameAndSAPWon As Double
        Public Property TicketsOut As Double
        Public Overridable Property MachineId As String
        Public Property MemberName As String
        Public Overridable Property TempMember_ID As Long
        Public Overridable Property MemberId As String
        Public Overridable Property CardTimeStart As Date
        Public Overridable Property CardTimeFinish As Date

    End Class
End Namespace
