' Database operations for EGMLink rows, each built the same way: a fresh join expression from
' GetNewJoin gets filters or joins keyed on the columns in prop, then goes to GetListFromQuery,
' GetOne or PerformActionQuery. Inst creates one shared instance on first use, and its private
' constructor sets prop before any query method can run. Deletes remove links by their EGM or Link
' parent. The Z-prefixed reads pull each link together with its EGM, that EGM's site, its Link and
' that Link's EGM. The GetAll hook narrows the base listing to links joined to an EGM.
Imports System.Data.SqlClient

Imports CR.DB
Imports SQLLib
Namespace Serv
    ''' <summary>
    ''' Provides Services with Prefix EGMLink
    ''' </summary>
    Partial Public Class EGMLinkSv
        Inherits BaseService(Of OBJ.EGMLink)
        ''' <summary>
        '''    Introduces a GetInstance Function where you can get a singleton instance  of <see cref="EGMLinkSv"/> class
        ''' </summary>
        Public Shared ReadOnly Property Inst() As EGMLinkSv
            Get
                ' The shared _inst field is filled on the first read and the same object is
                ' returned on every later read.
                If (_inst Is Nothing) Then
                    _inst = New EGMLinkSv
                End If
                Return _inst
            End Get
        End Property

        ''' <summary>
        ''' Private, so Inst is the only way to obtain an instance; prop must be set here because
        ''' every method below reads its columns from it.
        ''' </summary>
        Private Sub New()
            prop = OBJ.EGMLink.Prop
        End Sub

        ''' <summary>
        ''' Deletes every link whose EGM parent is egm; there is no level filter, so links of all
        ''' levels for that EGM are removed.
        ''' </summary>
        Public Sub DeletFromEGM(egm As OBJ.EGM)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.EGM_Parent, egm)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Delete)
            SqlExpression = Nothing

        End Sub
        Public Function DeleteFromLink(lnk As OBJ.Link)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.Link_Parent, lnk)
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Delete)

            SqlExpression = Nothing

        End Function

        ''' <summary>
        ''' Sample Template for a function
        ''' </summary>
        Public Function SampleFunction() As List(Of OBJ.EGMLink)
            Dim SqlExpression As SqlObject.JoinInfo


            SqlExpression = GetNewJoin()


            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        Public Function ZGetParents() As List(Of OBJ.EGMLink)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            ' Outer joins keep links that lack an EGM, a site, a Link or the Link's EGM, returning
            ' them with empty parents instead of dropping them.
            SqlExpression.OuterJoin(prop.EGM_Parent).OuterJoin(OBJ.EGM.Prop.Site_Parent)
            SqlExpression.OuterJoin(prop.Link_Parent).OuterJoin(OBJ.Link.Prop.EGM_Parent)

            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        ''' <summary>
        ''' Builds the same four outer joins as ZGetParents.
        ''' </summary>
        Public Function ZGetOuterParents() As List(Of OBJ.EGMLink)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.OuterJoin(prop.EGM_Parent).OuterJoin(OBJ.EGM.Prop.Site_Parent)
            SqlExpression.OuterJoin(prop.Link_Parent).OuterJoin(OBJ.Link.Prop.EGM_Parent)

            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        Public Function ZGetFromEGM(egm As OBJ.EGM) As List(Of OBJ.EGMLink)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.OuterJoin(prop.EGM_Parent).OuterJoin(OBJ.EGM.Prop.Site_Parent)
            SqlExpression.OuterJoin(prop.Link_Parent).OuterJoin(OBJ.Link.Prop.EGM_Parent).Where(prop.PrimaryKey, egm.PrimaryKey)

            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        ''' <summary>
        ''' Both the EGM parent and Level must match, and the query goes to GetOne for a single
        ''' EGMLink; for example egm X with level 2 looks up X's level-2 link.
        ''' </summary>
        Public Function ZGetFromEGMLevel(egm As OBJ.EGM, level As Integer) As OBJ.EGMLink
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()

            SqlExpression.Where(prop.EGM_Parent, egm)
            SqlExpression.Where(prop.Level, level)


            Return GetOne(SqlExpression.GetMe)

        End Function

        ''' <summary>
        ''' Hook the base class uses when building its get-all query; the inner join leaves out
        ''' links that have no matching EGM.
        ''' </summary>
        Protected Overrides Sub AddToGetAll(ByVal sqldata As SqlObject.JoinInfo)

            sqldata.InnerJoin(prop.EGM_Parent)
        End Sub
    End Class
End Namespace
