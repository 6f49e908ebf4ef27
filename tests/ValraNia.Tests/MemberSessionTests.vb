Imports System.Data.SqlClient
Imports ValraNia

''' <summary>The member session screens show each session's meters from TempMemberSessions.</summary>
<Collection("Back office")>
Public Class MemberSessionTests
    ''' <summary>Members > Daily Sessions for Members: a member's session row shows its games played.</summary>
    <Fact>
    Public Sub DailySessionsForMembersShowGamesPlayed()
        Dim member = "gp" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Db.Scalar("INSERT INTO TempMemberSessions (MemberId, MemberName, CardTimeStart, Games_Played, Turnover) VALUES (@m, 'Games Test', @t, 37, 1850)",
                  New SqlParameter("@m", member), New SqlParameter("@t", Now))
        Using frm As New frmSessionsDailyForMembers
            frm.Show()
            Dim view As Object = CObj(frm.Controls.Find("GridControl1", True).Single()).MainView
            Dim col As Object = Nothing
            For Each c In view.Columns
                If c.Name = "colGames_Played" Then col = c
            Next
            Dim row = Enumerable.Range(0, view.RowCount).Single(Function(i) CStr(view.GetRowCellValue(i, "MemberId")) = member)
            Assert.Equal("37", view.GetRowCellDisplayText(row, col))
        End Using
    End Sub
End Class
