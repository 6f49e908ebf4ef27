' Builds the report rows for one business day of a member's sessions. A shared instance caches the
' site config. ListAndDates turns the update time into a 24-hour window that starts at the
' configured opening time. GetMemSessiondata resolves the first requested key to a temp member,
' collects that member's sessions in the window from both direct-session services, then fetches
' watch-group rows for those session IDs.
Imports System.Collections.Generic
Imports CR.CSV
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp.MemSess
Imports PSApp
Imports SQLLib.Serv

Namespace Membersessions
Public Class SessionDataGetter
    Private Shared _inst As SessionDataGetter
    Private _reg As SiteConfigSetting

    Public Shared ReadOnly Property Inst As SessionDataGetter
        Get
            If _inst Is Nothing Then
                _inst = New SessionDataGetter
            End If
            Return _inst
        End Get
    End Property

    Private ReadOnly Property reg As SiteConfigSetting
        Get
            If _reg Is Nothing Then
                ' Fetched on first use and kept for the life of the instance, so later config
                ' changes are not picked up.
                _reg = SiteConfigSettingSv.Inst.ZGetSiteConfig
            End If
            Return _reg
        End Get
    End Property
    'Members sessions available for the day
    Public Function GetMemSessiondata(Of g As {New, LorbeZo.ReportObjects.WGD})(psad As IPSAData) As ListAndDates(Of g)

        Dim lst As New ListAndDates(Of g)
        With lst

            .SetStartEndDates(psad, reg)

            'ID 	Name 	TempMember_ID 	StartTime 	LoginTime 	EndTime  NumberOfPlaysStarted

            Dim explicitids = CR.CSV.Converter.Getlonglist(psad.TempMemberSessPKS)
            ' Only the first key is used. It is looked up as a temp member session first, then as
            ' a member session.
            If explicitids.Count > 0 Then
                Dim tmemsessid As Long = -1
                Dim templookupms = TempMemberSessionSv.Inst.GetOneByPk(CInt(explicitids(0)))
                If (templookupms IsNot Nothing) Then
                    tmemsessid = templookupms.TempMember_ID
                Else
                    Dim memid = MemberSessionsDirSv.Inst.GetOneByPk(CInt(explicitids(0)))
                    If memid IsNot Nothing Then tmemsessid = memid.TempMember_ID
                End If
                ' Stays -1 when neither lookup finds a row, which leaves Lst and msList empty.
                If (tmemsessid <> -1) Then

                    Dim myidlist As New List(Of Long)
                    For Each tms As TempMemSessDirect In TempMemSessDirectSv.Inst.ZGetBetween(tmemsessid, .startdt, .endtdt)
                        myidlist.Add(tms.MemberSession_ID)
                        .msList.Add(tms)
                    Next
                    For Each msd In MemberSessionsDirSv.Inst.ZGetBetween(tmemsessid, .startdt, .endtdt)
                        myidlist.Add(msd.MemberSession_ID)
                        .msList.Add(msd)

                    Next
                    .Lst = TempMainArchived.AllWatchGroupData.Inst.GetFromMemberSessionList(Of g)(.startdt, .endtdt, myidlist)

                End If

            End If

        End With

        Return lst

    End Function


    Public Class ListAndDates(Of g As {New, LorbeZo.ReportObjects.WGD})
        Public Lst As New List(Of g)
        Public startdt As DateTime
        Public endtdt As DateTime
        Public msList As New List(Of NMPApp.MemSess.IMemberSessionEx)

        Friend Sub SetStartEndDates(psad As IPSAData, reg As SiteConfigSetting)
            ' With opening at 06:00, an update at 03:00 on the 10th gives a window from 06:00 on
            ' the 9th to 06:00 on the 10th. An update at exactly 06:00 also falls back a day
            ' because the comparison is strict.
            If psad.UpdateTime.TimeOfDay > reg.OpeningTimeofDay Then
                startdt = psad.UpdateTime.Date + reg.OpeningTimeofDay
            Else
                startdt = psad.UpdateTime.Date.AddDays(-1) + reg.OpeningTimeofDay
            End If
            endtdt = startdt.AddDays(1)
        End Sub
    End Class

End Class
End Namespace
