' Maintains the last meter values recorded per EGM, where each row is flagged by whether it came
' from a reset. Deletes are scoped by EGM, and DeleteAllExcept trims each EGM and flag group down
' to one row. GetResetsOrNot reads one flag group, grouped by EGM with the newest key first. The
' Z-prefixed methods look up or delete by EGM without regard to the flag.
Imports DAL.OBJ
Imports SQLLib
Imports SQLLib.SqlObject

Namespace Serv
Public Class LastMeterValSv
    Inherits BaseService(Of LastMeterVal)


#Region "SINGLETON CODE"

    Private Sub New()
        prop = LastMeterVal.Prop
    End Sub

    Private Shared _inst As LastMeterValSv
    Public Shared ReadOnly Property Inst() As LastMeterValSv
        Get
            If _inst Is Nothing Then _inst = New LastMeterValSv
            Return _inst
        End Get
    End Property
#End Region

    Private prop As LastMeterVal.lProp


    ''' <summary>
    ''' Removes every last-value row for the EGM, both reset and non-reset.
    ''' </summary>
    Public Sub DeletFromEGM(egm As EGM)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.EGM_ID, egm.PrimaryKey)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Delete)
    End Sub

    ''' <summary>
    ''' Of the rows for egmid with the given reset flag, all are deleted except row pk. Rows with
    ''' the other flag value are left untouched.
    ''' </summary>
    Public Sub DeleteAllExcept(egmid As Integer, pk As Integer, isreset As Boolean)
        Dim jn As JoinInfo = GetNewJoin()
        jn.Where(prop.EGM_ID, egmid)
        jn.Where(prop.WasResetVal, isreset)
        jn.WhereNotEqual(prop.PrimaryKey, pk)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Delete)
    End Sub

    Public Function GetResetsOrNot(breset As Boolean) As List(Of LastMeterVal)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.WasResetVal, breset)
        jn.OrderAscending(prop.EGM_ID)
        ' Within each EGM the highest primary key comes first, so the first row met per EGM is the
        ' most recently inserted one.
        jn.OrderDescending(prop.PrimaryKey)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function


    Public Function SampleFunction() As List(Of LastMeterVal)
        Dim jn As JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

#Region "OLD OLD NOT USED"
    Public Function ZgetlastVals(egm As EGM) As LastMeterVal
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.EGM_ID, egm.PrimaryKey)
        Dim col = Me.GetListFromQuery(jn.GetMe)
        ' A nonzero Count converts to True. The row returned is whichever the unordered query
        ' yields first.
        If col.Count Then
            Return CType(col.Item(0), LastMeterVal)
        End If
        Return Nothing
    End Function

    Public Function ZgetlastValsList(egm As EGM) As List(Of LastMeterVal)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.EGM_ID, egm.PrimaryKey)
        ' Ascending on the flag puts non-reset rows (0) before reset rows (1).
        jn.OrderAscending(prop.WasResetVal)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    Public Sub ZDeletelastVals(egm As EGM)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.EGM_ID, egm.PrimaryKey)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Delete)
    End Sub
#End Region 'old


End Class
End Namespace
