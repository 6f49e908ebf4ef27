' Reads and prunes LastMeterVal rows, which are keyed by EGM_ID and split by the WasResetVal flag.
' Inst gives one shared instance whose constructor sets prop. Each method builds a fresh join and
' filters on EGM_ID as an integer key rather than a parent object, then runs a list query or a
' delete. GetResetsOrNot returns rows grouped by EGM with the highest key first. DeleteAllExcept
' deletes all but one chosen row of an EGM and flag.
Imports System.Data.SqlClient
Imports CR.DB
Imports NMPApp
Imports SQLLib
Namespace Serv
    ''' <summary>
    ''' Provides Services with Prefix LastMeterVal
    ''' </summary>
    Partial Public Class LastMeterValSv
        Inherits BaseService(Of OBJ.LastMeterVal)
        ''' <summary>
        '''    Introduces a GetInstance Function where you can get a singleton instance  of <see cref="LastMeterValSv"/> class
        ''' </summary>
        Public Shared ReadOnly Property Inst() As LastMeterValSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New LastMeterValSv
                End If
                Return _inst
            End Get
        End Property

        Private Sub New()
            prop = OBJ.LastMeterVal.Prop
        End Sub
        ''' <summary>
        ''' Removes every row for the EGM by matching its PrimaryKey against EGM_ID; ZDeletelastVals
        ''' builds the same delete.
        ''' </summary>
        Public Sub DeletFromEGM(egm As OBJ.EGM)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.EGM_ID, egm.PrimaryKey)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Delete)
            SqlExpression = Nothing

        End Sub
        ''' <summary>
        ''' Keeps only row pk among the rows of egmid that carry the given reset flag. For example,
        ''' if egm 7 has keys 10, 11 and 12 with flag False and key 13 with True, then
        ''' DeleteAllExcept(7, 12, False) deletes 10 and 11 and leaves 12 and 13.
        ''' </summary>
        Public Sub DeleteAllExcept(egmid As Integer, pk As Integer, isreset As Boolean)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.EGM_ID, egmid)
            SqlExpression.Where(prop.WasResetVal, isreset)
            SqlExpression.WhereNotEqual(prop.PrimaryKey, pk)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Delete)
            SqlExpression = Nothing


        End Sub
        Public Function GetResetsOrNot(breset As Boolean) As List(Of OBJ.LastMeterVal)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.WasResetVal, breset)
            ' EGM_ID ascending, then key descending, groups each EGM's rows together with its
            ' highest key first.
            SqlExpression.OrderAscending(prop.EGM_ID)
            SqlExpression.OrderDescending(prop.PrimaryKey)
            Return GetListFromQuery(SqlExpression.GetMe)


        End Function

        ''' <summary>
        ''' Sample Template for a function
        ''' </summary>
        Public Function SampleFunction() As List(Of OBJ.LastMeterVal)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()


            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        ''' <summary>
        ''' No ordering is set, so when there are several rows the one returned is whichever the
        ''' query yields first; an empty result gives Nothing.
        ''' </summary>
        Public Function ZgetlastVals(egm As OBJ.EGM) As OBJ.LastMeterVal
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()

            SqlExpression.Where(prop.EGM_ID, egm.PrimaryKey)
            Dim lst = GetListFromQuery(SqlExpression.GetMe)
            If lst.Count <> 0 Then
                Return CType(lst.Item(0), OBJ.LastMeterVal)
            Else
                Return Nothing
            End If

        End Function
        Public Function ZgetlastValsList(egm As OBJ.EGM) As List(Of OBJ.LastMeterVal)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()

            SqlExpression.Where(prop.EGM_ID, egm.PrimaryKey)
            ' Sorting ascending on the flag puts rows with a false flag before those with a true
            ' flag when it is stored as a bit.
            SqlExpression.OrderAscending(prop.WasResetVal)
            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        Public Sub ZDeletelastVals(egm As OBJ.EGM)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.EGM_ID, egm.PrimaryKey)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Delete)
            SqlExpression = Nothing

        End Sub

    End Class
End Namespace
