' Repairs member sessions on or after MinDate one at a time by linking watch group data rows to
' each session. A single shared instance loads the last fixed key and the site configuration when
' it is created. RunFix calls FixOldMemberSession repeatedly, advancing and persisting the key
' after each session returned, until the count is reached or no session is found.
Imports DAL.Serv
Imports CyroRo.Logging
Public Class OldMembersessionFixer
    Public Const MinDate As Date = #1/1/2025#

    Private Shared _inst As OldMembersessionFixer
    Private _lastPk As Int64
    Private _reg As New NMPApp.AmRegistry
    Private _CFG As DAL.OBJ.SiteConfigSetting

    Public Shared ReadOnly Property Inst As OldMembersessionFixer
        Get
            ' Created on first access and reused afterward, so _lastPk carries over between RunFix
            ' calls.
            If _inst Is Nothing Then _inst = New OldMembersessionFixer
            Return _inst
        End Get
    End Property

    Private Sub New()
        _lastPk = _reg.LastMemberSessionIdFixed
        _CFG = SiteConfigSettingSv.Inst.ZGetSiteConfig
    End Sub

    Public Function FixOldMemberSession() As DAL.OBJ.MemberSessionsDir
        Dim ms As DAL.OBJ.MemberSessionsDir
        ms = MemberSessionsDirSv.Inst.GetLatestByPK(_lastPk, MinDate)
        If ms IsNot Nothing Then
            ' A session with the default finish time and no last watch group link is returned
            ' unchanged, so RunFix still moves past it.
            If (ms.CardTimeFinish = #1/1/1900# And ms.LastWatchGroupData_ID = 0) Then
                Return ms
            End If
            Dim wgds As List(Of DAL.OBJ.WatchGroupDataDirect)

            wgds = WGDSv.Inst.GetByMemberSessionId(Of DAL.OBJ.WatchGroupDataDirect)(ms.PrimaryKey)

            Dim lasttime As New DateTime(1900, 1, 1)
            Dim TotalGames As Int64 = 0
            Dim lastSess_Id As Int64 = 0

            ' Rows are guessed and relinked only when none are already linked; a session that has
            ' linked rows is returned untouched.
            If wgds.Count = 0 Then

                wgds = WGDSv.Inst.GetGuessFromMemberSession(Of DAL.OBJ.WatchGroupDataDirect)(ms)

                For Each wgd In wgds
                    wgd.MemberSession_ID = ms.PrimaryKey
                    WGDSv.Inst.SaveObjectOneProperty(wgd, DAL.OBJ.WatchGroupDataDirect.Prop.MemberSession_ID)
                    TotalGames += wgd.GamesPlayed
                    ' lasttime ends as the earliest UpdateTime and lastSess_Id as the smallest
                    ' Session_ID among the guessed rows, and both bound the later search.
                    If lasttime = New DateTime(1900, 1, 1) Then
                        lasttime = wgd.UpdateTime
                    ElseIf wgd.UpdateTime < lasttime Then
                        lasttime = wgd.UpdateTime
                    End If
                    If lastSess_Id = 0 Then
                        lastSess_Id = wgd.Session_ID
                    ElseIf wgd.Session_ID < lastSess_Id Then
                        lastSess_Id = wgd.Session_ID
                    End If
                Next
                If wgds.Count > 0 Then
                    'get first wgd AND last
                    ' now get start time.

                    Dim sd As New DateTime(1900, 1, 1)
                    ' When the guessed rows hold fewer games than the session recorded, rows on
                    ' the same EGM are searched from the previous session's finish, or the site
                    ' opening time, up to lasttime.
                    If TotalGames < ms.Games_Played Then
                        Dim lastMs As DAL.OBJ.MemberSessionsDir = MemberSessionsDirSv.Inst.GetLatestByEGMorMemberID(ms.EGM_ID, ms.MemberId, ms.CardTimeStart)
                        If lastMs IsNot Nothing Then
                            sd = lastMs.CardTimeFinish
                        Else
                            sd = _CFG.GetOpeningTime(ms.CardTimeStart)
                        End If
                        Dim wgds2 As List(Of DAL.OBJ.WatchGroupDataDirect)
                        wgds2 = WGDSv.Inst.GetFromDatePkSessionEGm(Of DAL.OBJ.WatchGroupDataDirect)(ms.EGM_ID, sd, lasttime, lastSess_Id)
                        For Each wgd2 As DAL.OBJ.WatchGroupDataDirect In wgds2
                            TotalGames += wgd2.GamesPlayed
                            ' Recorded 50, running 40, next row 15 gives 55, so that row and all
                            ' later ones stay unlinked while the 40 already linked remain.
                            If TotalGames > ms.Games_Played Then
                                Exit For 'too many will refuse to fix
                            Else
                                wgd2.MemberSession_ID = ms.PrimaryKey
                                WGDSv.Inst.SaveObjectOneProperty(wgd2, DAL.OBJ.WatchGroupDataDirect.Prop.MemberSession_ID)
                            End If
                        Next
                    End If
                    ' TotalGames still includes an overflowing row's games, so an exceeded count
                    ' is logged as a mismatch.
                    If ms.Games_Played = TotalGames Then
                        NMLogger.Inst.LogAlways("OldMembersessionFixer Matched Games Played for MemberSession_ID: " & ms.PrimaryKey)
                    Else
                        NMLogger.Inst.LogAlways("OldMembersessionFixer Did not match Games Played for MemberSession_ID: " & ms.PrimaryKey & " TotalGamesPlayed: " & TotalGames & " Expected: " & ms.Games_Played)
                    End If
                End If
            End If
        End If

        Return ms
    End Function

    Public Sub RunFix(Optional count As Int32 = 10)
        Dim ms As DAL.OBJ.MemberSessionsDir = Nothing
        For n As Int32 = 0 To count - 1
            ms = FixOldMemberSession()
            If ms Is Nothing Then Exit For
            ' The registry is written after each session, so a later run resumes after the last
            ' one handled.
            _lastPk = ms.PrimaryKey
            _reg.LastMemberSessionIdFixed = _lastPk
        Next
    End Sub


End Class
