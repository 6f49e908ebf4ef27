' Data access for MemberSession rows through the single Inst instance. It provides set-based
' updates of ticket, cash and temp-member fields, a delete by EGM, and lookups by key list or by
' temp member and start-time range.
Namespace Serv
Public Class MemberSessionSv
    Inherits BaseService(Of OBJ.MemberSession)

    Private Shared _inst As MemberSessionSv
    Private prop As OBJ.MemberSession.lProp = OBJ.MemberSession.Prop

    Public Shared ReadOnly Property Inst As MemberSessionSv
        Get
            If _inst Is Nothing Then
                _inst = New MemberSessionSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()

    End Sub
    Public Sub UpdateTickets(msid As Long, tickets As Long, cash As Long)
        ' One update sets both TicketedFundsIn and Cash_In on the session keyed by msid.
        With GetNewJoin()
            .Where(prop.PrimaryKey, msid)
            .AddUpdate(prop.TicketedFundsIn, tickets)
            .AddUpdate(prop.Cash_In, cash)

            PerformActionQuery(.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub

    Public Sub DeletFromEGM(egm As OBJ.EGM)
        With GetNewJoin()
            ' Filters on the EGM_ID column with egm.PrimaryKey rather than on a parent reference.
            .Where(prop.EGM_ID, egm.PrimaryKey)
            PerformActionQuery(.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Delete)
        End With
    End Sub

    Public Function SampleFunction() As List(Of OBJ.MemberSession)
        Dim jn = GetNewJoin()
        Return GetListFromQuery(jn.GetMe)
    End Function
    Public Function ZGetfromPKs(lst As List(Of Long)) As List(Of OBJ.MemberSession)
        Dim jn = GetNewJoin()
        jn.WhereIn(prop.PrimaryKey, lst)
        Return GetListFromQuery(jn.GetMe)
    End Function
    ''' <summary>
    ''' #1/1/1900# serves as "no end date": left at the default, every session of the temp member
    ''' starting at or after startdate is returned. Otherwise both bounds are inclusive, with
    ''' results in ascending key order.
    ''' </summary>
    Public Function ZGetBetween(TempMember_ID As Long, startdate As Date, Optional endDate As Date = #1/1/1900#) As List(Of OBJ.MemberSession)
        Dim jn = GetNewJoin()
        jn.Where(prop.TempMember_ID, TempMember_ID)
        jn.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        If endDate <> #1/1/1900# Then
            jn.WhereLessorEqual(prop.CardTimeStart, endDate)
        End If
        jn.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Sub UpdateTempmemberids(TempMember_ID As Long, newtempmemberid As Long)
        ' Every session carrying TempMember_ID is moved to newtempmemberid in one update.
        With GetNewJoin()
            .Where(prop.TempMember_ID, TempMember_ID)
            .AddUpdate(prop.TempMember_ID, newtempmemberid)

            PerformActionQuery(.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub

End Class
End Namespace
