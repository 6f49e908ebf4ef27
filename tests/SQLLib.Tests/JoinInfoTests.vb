Public Class JoinInfoTests
    Private Shared Function Params(cmd As SqlCommand) As List(Of Object)
        Return cmd.Parameters.Cast(Of SqlParameter).Select(Function(p) p.Value).ToList
    End Function

    <Fact>
    Public Sub SelectJoinsParentsOnTheirIdColumnsWithAliasesAndParameters()
        Dim j As New SqlObject.JoinInfo(Of TMachine)
        j.Top(5)
        ' InnerJoin returns the join for TGroups, so OuterJoin and Where chain from it. The
        ' expected aliases begin at tb2.
        j.InnerJoin(TMachine.Prop.MachineGroup_Parent).OuterJoin(TGroup.Prop.Site_Parent).Where(TSite.Prop.VenueId, "V1")
        j.WhereGreaterorEqual(TMachine.Prop.updatedTime, #1/2/2020#)
        ' A raw string condition is wrapped in parentheses and joined with AND, and it adds no
        ' parameter.
        j.Where("tb2.GroupName is not null")
        ' PrimaryKey resolves to TMachine's key column, EGM_ID.
        j.OrderDescending(TMachine.Prop.PrimaryKey)
        Dim sql = j.GetMe.GetSQL
        ' Each joined table's columns are selected under an alias prefix such as tb2_. The read
        ' path uses these to fill the parent object from the same row.
        Assert.StartsWith("SELECT TOP 5 tab0.*, tb2.[MachineGroup_ID] AS [tb2_MachineGroup_ID]", sql)
        Assert.Contains(" FROM [TMachines] tab0 INNER JOIN [TGroups] tb2 ON tb2.[MachineGroup_ID] = tab0.[MachineGroup_ID]" &
                        " LEFT OUTER JOIN [TSites] tb3 ON tb3.[Site_ID] = tb2.[Site_ID]", sql)
        Assert.EndsWith(" WHERE tb3.[VenueId] = @p0 AND tab0.[updatedTime] >= @p1 AND (tb2.GroupName is not null) ORDER BY tab0.[EGM_ID] DESC", sql)
        Assert.Equal(New Object() {"V1", #1/2/2020#}, Params(j.GetCommand(sql)).ToArray)
    End Sub

    <Fact>
    Public Sub FilterValuesBecomeKeysNumbersNullsAndLists()
        Dim j As New SqlObject.JoinInfo(Of TMachine)
        ' An object value becomes its key and an enum becomes its number, so the first two
        ' parameters are 7 and 2.
        j.Where(TMachine.Prop.MachineGroup_Parent, New TGroup With {.PrimaryKey = 7})
        j.WhereNotEqual(TMachine.Prop.Kind, TKind.Two)
        ' Nothing becomes IS NULL and adds no parameter, so the list below still starts at @p2.
        j.Where(TMachine.Prop.MachineID, Nothing)
        j.WhereIn(TMachine.Prop.PrimaryKey, New List(Of Long) From {3, 4})
        ' An empty list becomes 1 = 0, which matches no row and adds no parameter.
        j.WhereIn(TMachine.Prop.MachineID, New List(Of String))
        Dim sql = j.GetSQL
        Assert.EndsWith(" WHERE tab0.[MachineGroup_ID] = @p0 AND tab0.[Kind] <> @p1 AND tab0.[MachineID] IS NULL" &
                        " AND tab0.[EGM_ID] IN (@p2, @p3) AND 1 = 0", sql)
        Assert.Equal(New Object() {7, 2, 3L, 4L}, Params(j.GetCommand(sql)).ToArray)
    End Sub

    <Fact>
    Public Sub UpdateAndDeleteTouchTheRowsTheQuerySelects()
        Dim j As New SqlObject.JoinInfo(Of TMachine)
        j.InnerJoin(TMachine.Prop.MachineGroup_Parent).Where(TGroup.Prop.GroupName, "G")
        ' This update parameter is @p1 because the Where added first already took @p0.
        j.AddUpdate(TMachine.Prop.Kind, TKind.Two)
        j.AddUpdate("MachineID = 'x'")
        ' An update with joins changes only the base table. It limits itself to the keys that the
        ' joined select returns.
        Assert.Equal("UPDATE [TMachines] SET [Kind] = @p1, MachineID = 'x' WHERE [EGM_ID] IN (SELECT tab0.[EGM_ID] FROM [TMachines] tab0" &
                     " INNER JOIN [TGroups] tb2 ON tb2.[MachineGroup_ID] = tab0.[MachineGroup_ID] WHERE tb2.[GroupName] = @p0)",
                     j.GetActionSQL(SqlObject.JoinInfo.queryTypes.Update))
        Dim raw As New SqlObject.JoinInfo(Of TMachine)
        ' Action_Update puts the raw text after SET unchanged, including its own where clause.
        raw.AddUpdate("Site_Id = 5 where Site_ID Is NULL")
        Assert.Equal("UPDATE [TMachines] SET Site_Id = 5 where Site_ID Is NULL", raw.GetActionSQL(SqlObject.JoinInfo.queryTypes.Action_Update))
        ' With no conditions, the delete has no WHERE and so covers every row of the table.
        Assert.Equal("DELETE FROM [TMachines]", New SqlObject.JoinInfo(Of TMachine)().GetActionSQL(SqlObject.JoinInfo.queryTypes.QueryDelete))
    End Sub
End Class

Public Class SQLServiceTests
    <Fact>
    Public Sub KeyZeroInsertsAndTakesTheNewIdentityOtherwiseUpdatesByKey()
        Dim sv As New TMachineSv
        ' The parent group's key 3 becomes the MachineGroup_ID parameter. updatedTime is written
        ' too, with its initial value.
        Dim m As New TMachine With {.MachineID = "M1", .Kind = TKind.Two, .MachineGroup_Parent = New TGroup With {.PrimaryKey = 3}}
        Assert.True(sv.SaveObject(m))
        Assert.Equal("INSERT INTO [TMachines] ([MachineID], [Kind], [updatedTime], [MachineGroup_ID]) VALUES (@p0, @p1, @p2, @p3); SELECT SCOPE_IDENTITY()",
                     sv.Commands(0).CommandText)
        Assert.Equal(3, sv.Commands(0).Parameters(3).Value)
        ' 41 is TMachineSv's NextIdentity, returned by the scalar that follows the insert.
        Assert.Equal(41L, CLng(m.PrimaryKey))
        m.MachineID = "M2"
        ' Once a key is set, saving one property updates only that column, with the key in @pk.
        Assert.True(sv.SaveObjectOneProperty(m, TMachine.Prop.MachineID))
        Assert.Equal("UPDATE [TMachines] SET [MachineID] = @p0 WHERE [EGM_ID] = @pk", sv.Commands(1).CommandText)
        Assert.Equal(41L, CLng(sv.Commands(1).Parameters("@pk").Value))
    End Sub

    <Fact>
    Public Sub RowBackedObjectsReadAndWriteTheirRow()
        Dim sv As New TDirectSv
        Dim dt As New DataTable
        dt.Columns.Add("EGM_ID", GetType(Integer))
        dt.Columns.Add("MachineID", GetType(String))
        dt.Columns.Add("Kind", GetType(Integer))
        dt.Rows.Add(12, "D1", DBNull.Value)
        sv.Rows = dt
        ' GetOne returns an object for the first row. A DBNull Kind reads as the 0 that the
        ' property passes to GetValue.
        Dim d = sv.GetOne(sv.GetNewJoin())
        Assert.Equal(12, d.PrimaryKey)
        Assert.Equal("D1", d.MachineID)
        Assert.Equal(0, d.Kind)
        d.Kind = 2
        ' Setting the property writes through to the DataRow itself.
        Assert.Equal(2, dt.Rows(0)("Kind"))
        Assert.True(sv.SaveObjectOneProperty(d, TDirectMachine.Prop.Kind))
        Assert.Equal("UPDATE [TMachines] SET [Kind] = @p0 WHERE [EGM_ID] = @pk", sv.Commands(0).CommandText)
        Assert.Equal(12, sv.Commands(0).Parameters("@pk").Value)
    End Sub

    <Fact>
    Public Sub FailedInsertLeavesTheKeyAtZero()
        ' A Nothing scalar means no identity came back. The save then reports failure and the
        ' object stays new.
        Dim sv As New TMachineSv With {.NextIdentity = Nothing}
        Dim m As New TMachine
        Assert.False(sv.SaveObject(m))
        Assert.True(m.IsNew)
    End Sub

    <Fact>
    Public Sub RowsFillObjectsAndJoinedParents()
        Dim sv As New TMachineSv
        Dim dt As New DataTable
        ' The tb2_ columns carry the joined group's values, in the aliased form the select
        ' produces.
        For Each c In {"EGM_ID", "MachineID", "Kind", "updatedTime", "MachineGroup_ID", "tb2_MachineGroup_ID", "tb2_GroupName", "tb2_Site_ID"}
            dt.Columns.Add(c, If(c = "MachineID" OrElse c = "tb2_GroupName", GetType(String), If(c = "updatedTime", GetType(Date), GetType(Integer))))
        Next
        dt.Rows.Add(5, "M5", 2, #3/4/2021#, 9, 9, "G9", 1)
        ' The second row has a null updatedTime and null group columns, as an outer join with no
        ' matching group gives.
        dt.Rows.Add(6, "M6", 1, DBNull.Value, 8, DBNull.Value, DBNull.Value, DBNull.Value)
        sv.Rows = dt
        Dim j = sv.GetNewJoin(Of TMachine)()
        j.OuterJoin(TMachine.Prop.MachineGroup_Parent)
        Dim lst = sv.GetListFromQuery(j.GetMe)
        Assert.Equal(2, lst.Count)
        Assert.Equal(5, lst(0).PrimaryKey)
        Assert.Equal(TKind.Two, lst(0).Kind)
        Assert.Equal("G9", lst(0).MachineGroup_Parent.GroupName)
        Assert.Equal(1, lst(0).MachineGroup_Parent.Site_Parent.PrimaryKey)
        ' The null date leaves the property at its initial value.
        Assert.Equal(#1/1/1900#, lst(1).updatedTime)
        ' An outer-joined parent without a row stays Nothing; a parent not joined gets its key only.
        Assert.Null(lst(1).MachineGroup_Parent)
        ' Without a join, the same rows give parents built from MachineGroup_ID alone. The tb2
        ' values are not used, so the first row's GroupName stays at its empty default.
        Dim plain = sv.GetListFromQuery(sv.GetNewJoin())
        Assert.Equal(8, plain(1).MachineGroup_Parent.PrimaryKey)
        Assert.Equal("", plain(0).MachineGroup_Parent.GroupName)
    End Sub
End Class
