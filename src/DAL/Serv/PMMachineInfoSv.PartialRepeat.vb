' Maintains PMMachineInfo rows, the per-EGM machine records carrying meter totals, counters,
' status and member-data links. Inst hands out one shared instance whose constructor sets prop.
' Each method builds a join with GetNewJoin. It then either reads rows with their EGM, machine
' group and site joined in, or issues an Update or Delete through PerformActionQuery. Several
' updates carry no Where and so touch every row; others narrow to one EGM or to a list of keys.
' The generic overloads let callers receive rows as a subclass of PMMachineInfo.
Imports CR.DB
Imports SQLLib

Namespace Serv
    ''' <summary>
    ''' Provides Services with Prefix PMMachineInfo
    ''' </summary>
    Partial Public Class PMMachineInfoSv
        Inherits BaseService(Of OBJ.PMMachineInfo)
        ''' <summary>
        '''    Introduces a GetInstance Function where you can get a singleton instance  of <see cref="PMMachineInfoSv"/> class
        ''' </summary>
        Public Shared ReadOnly Property Inst() As PMMachineInfoSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New PMMachineInfoSv
                End If
                Return _inst
            End Get
        End Property

        Private Sub New()
            prop = OBJ.PMMachineInfo.Prop
        End Sub

        ''' <summary>
        ''' No Where, so ResetCount and MeterMessageCount go to zero on every machine row at once.
        ''' </summary>
        Public Sub InitallPMs()
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.AddUpdate(prop.ResetCount, 0)
            SqlExpression.AddUpdate(prop.MeterMessageCount, 0)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            SqlExpression = Nothing

        End Sub
        ''' <summary>
        ''' Only rows whose key appears in lst become Dormant; all other rows keep their status.
        ''' </summary>
        Public Sub SettoDormant(lst As List(Of Integer))
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.WhereIn(prop.PrimaryKey, lst)
            SqlExpression.AddUpdate(prop.Status, NMPApp.MachineStatus.Dormant)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            SqlExpression = Nothing


        End Sub
        Public Sub UpdateMemberdataIds(egm As OBJ.EGM, memberdataid As Long, tempmedataid As Long)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.EGM_Parent, egm)
            ' The SET fragments are raw text. Both values are Long, so ToString yields plain
            ' digits, with a minus sign for negatives; for example, 42 gives MemberData_ID = 42.
            SqlExpression.AddUpdate("MemberData_ID = " & memberdataid.ToString)
            SqlExpression.AddUpdate("TempMemData_ID = " & tempmedataid.ToString)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            SqlExpression = Nothing

        End Sub
        Public Sub DeletFromEGM(egm As OBJ.EGM)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.EGM_Parent, egm)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Delete)
            SqlExpression = Nothing

        End Sub
        Public Function ZGetoneWithParents(egm As OBJ.EGM) As List(Of OBJ.PMMachineInfo)


            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            ' Inner joins drop the machine if its EGM, that EGM's machine group or its site is
            ' missing.
            With SqlExpression.InnerJoin(prop.EGM_Parent)
                .Where(prop.PrimaryKey, egm.PrimaryKey)

                .InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
                .InnerJoin(OBJ.EGM.Prop.Site_Parent)
            End With

            Return GetListFromQuery(SqlExpression.GetMe)

        End Function

        Public Sub UpdateMemberData(tmd As OBJ.TempMemDataDirect, egm As OBJ.EGM)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.EGM_Parent, egm)
            ' Points the machine rows of egm at tmd by writing the TempMemData parent link.
            SqlExpression.AddUpdate(prop.TempMemData_Parent, tmd)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            SqlExpression = Nothing

        End Sub
        ''' <summary>
        ''' Every machine with its EGM, group and site; the inner joins leave out machines lacking
        ''' any of them.
        ''' </summary>
        Public Function GetEgmParents() As List(Of OBJ.PMMachineInfo)


            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            With SqlExpression.InnerJoin(prop.EGM_Parent)
                .InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
                .InnerJoin(OBJ.EGM.Prop.Site_Parent)
            End With

            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        ''' <summary>
        ''' Same joins as the non-generic overload, with rows returned as t.
        ''' </summary>
        Public Function GetEgmParents(Of t As {OBJ.PMMachineInfo, New})() As List(Of t)


            Dim SqlExpression As SqlObject.JoinInfo(Of t)

            SqlExpression = GetNewJoin(Of t)
            With SqlExpression.InnerJoin(prop.EGM_Parent)
                .InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
                .InnerJoin(OBJ.EGM.Prop.Site_Parent)
            End With

            Return GetListFromQuery(Of t)(SqlExpression.GetMe)

        End Function
        Public Function GetEgmParentsforView() As List(Of OBJ.PMMachineInfo)


            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            ' Outer joins keep machines with no temp member data or no temp member, so those rows
            ' stay in the view.
            SqlExpression.OuterJoin(prop.TempMemData_Parent).OuterJoin(OBJ.TempMemData.Prop.TempMember_Parent)
            With SqlExpression.OuterJoin(prop.EGM_Parent)
                ' Only EGMs updated within the last day, measured from Now at call time; a call at
                ' 10:00 keeps EGMs updated after 10:00 the previous day.
                .WhereGreater(OBJ.EGM.Prop.updatedTime, Now.AddDays(-1))
                .OuterJoin(OBJ.EGM.Prop.MachineGroup_Parent).OuterJoin(OBJ.MachineGroup.Prop.Site_Parent)
            End With

            ' A machine passes if any meter is nonzero or it has temp member data; a machine with
            ' every meter at zero and no member link is left out.
            SqlExpression.Where("( FundsIn <> 0 or FundsOut <> 0 or GamesPlayed <> 0 or Turnover <> 0 or WinMeter <> 0 or tab0.TempMemData_ID is not null or Cashable <> 0 )")

            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        ''' <summary>
        ''' No Where, so every machine row is cleared: meters and gauges go to zero, LastTurnovers
        ''' to an empty string, both counters to zero, and status to NotCommunicating.
        ''' </summary>
        Public Sub ResetAllInfo()
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.AddUpdate(prop.GamesPlayed, 0)
            SqlExpression.AddUpdate(prop.ElectronicFundsIn, 0)
            SqlExpression.AddUpdate(prop.TicketedFundsIn, 0)
            SqlExpression.AddUpdate(prop.FundsOut, 0)
            SqlExpression.AddUpdate(prop.FundsIn, 0)
            SqlExpression.AddUpdate(prop.Turnover, 0)
            SqlExpression.AddUpdate(prop.WinMeter, 0)
            SqlExpression.AddUpdate(prop.CValueGauge, 0)
            SqlExpression.AddUpdate(prop.DValueGauge, 0)
            SqlExpression.AddUpdate(prop.GameAndSAPWon, 0)
            SqlExpression.AddUpdate(prop.LastTurnovers, "")
            SqlExpression.AddUpdate(prop.MeterMessageCount, 0)
            SqlExpression.AddUpdate(prop.ResetCount, 0)
            SqlExpression.AddUpdate(prop.Status, NMPApp.MachineStatus.NotCommunicating)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            SqlExpression = Nothing

        End Sub
        ''' <summary>
        ''' A Nothing object is not passed to the base save; the function then ends without a Return
        ''' and yields False, the Boolean default.
        ''' </summary>
        Public Overrides Function SaveObject(obj As OBJ.PMMachineInfo) As Boolean
            If Not obj Is Nothing Then
                Return MyBase.SaveObject(obj)
            End If
        End Function
        ''' <summary>
        ''' Filters by the EGM parent and inner-joins the EGM and its machine group, so a machine
        ''' whose group link is missing gives no result.
        ''' </summary>
        Public Function GetMachine(Of t As {OBJ.PMMachineInfo, New})(egm As OBJ.EGM) As OBJ.PMMachineInfo
            Dim SqlExpression As SqlObject.JoinInfo(Of t)

            SqlExpression = GetNewJoin(Of t)
            SqlExpression.Where(prop.EGM_Parent, egm)
            SqlExpression.InnerJoin(prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)


            Return GetOne(SqlExpression.GetMe)

        End Function
        ''' <summary>
        ''' Same EGM filter but without the joins, so a missing EGM or group does not exclude the
        ''' machine.
        ''' </summary>
        Public Function ZGetoneMachine(egm As OBJ.EGM) As OBJ.PMMachineInfo
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.EGM_Parent, egm)
            Return GetOne(SqlExpression.GetMe)

        End Function
    End Class
End Namespace
