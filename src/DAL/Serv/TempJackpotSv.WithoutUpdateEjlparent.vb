' Queries TempJackpot rows and supplies its own data-table and command builders for them. Inst
' hands out one shared instance whose constructor sets prop. _GetWirelyJackpots filters jackpots
' by amount, read time and a set of EGMJackpotLevel keys, joining up through EGM and machine group
' to site. The two overrides replace the base plumbing. GetDataTableWithErr opens a connection,
' asks GetCommandwitherr for a command built from the join's SQL, and fills a DataTable from it.
Imports System.Data.SqlClient

Imports CR.DB
Imports NMPApp
Imports CR.CSV
Imports SQLLib
Namespace Serv
    ''' <summary>
    ''' Provides Services with Prefix TempJackpot
    ''' </summary>
    Partial Public Class TempJackpotSv
        Inherits BaseService(Of OBJ.TempJackpot)
        ''' <summary>
        '''    Introduces a GetInstance Function where you can get a singleton instance  of <see cref="TempJackpotSv"/> class
        ''' </summary>
        Public Shared ReadOnly Property Inst() As TempJackpotSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New TempJackpotSv
                End If
                Return _inst
            End Get
        End Property

        Private Sub New()
            prop = OBJ.TempJackpot.Prop
        End Sub
        ''' <summary>
        ''' Sample Template for a function
        ''' </summary>
        Public Function SampleFunction() As List(Of OBJ.TempJackpot)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()


            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        Public Function _GetWirelyJackpots(ejlpks As String, threshold As Double, lastupdate As DateTime) As List(Of OBJ.TempJackpot)
            ' The threshold is scaled to hundredths before it is compared with Jackpot; for
            ' example, 25.5 becomes 2550. CLng rounds any remaining fraction to the nearest whole
            ' number, with ties going to even.
            Dim nth = CLng(threshold * 100)
            ' Converter.Getlist turns the ejlpks text into the list that WhereIn matches keys
            ' against.
            Dim lst = Converter.Getlist(ejlpks)
            Dim SqlExpression As SqlObject.JoinInfo
            SqlExpression = GetNewJoin()
            SqlExpression.WhereGreaterorEqual(prop.Jackpot, nth)
            ' Strictly after lastupdate, so a reading stamped exactly at lastupdate is excluded.
            SqlExpression.WhereGreater(prop.ReadTime, lastupdate)
            ' Inner joins drop jackpots whose level, EGM, machine group or site is missing.
            With SqlExpression.InnerJoin(prop.EGMJackpotLevel_Parent)
                .WhereIn(prop.PrimaryKey, lst)

                .InnerJoin(OBJ.EGMJackpotLevel.Prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)
            End With

            Return GetListFromQuery(SqlExpression.GetMe)

        End Function

        Protected Overrides Function GetDataTableWithErr(sqldata As SqlObject.JoinInfo) As DataTable
            Dim ds As New DataTable
            Using con As New SqlConnection
                ' If the connection does not open, control leaves the Using block without a Return
                ' and the function yields Nothing. The filled table holds its rows in memory, so
                ' it stays usable after Using disposes the connection.
                If Me.GetConnectionOpen(con, Nothing) Then
                    Dim dtc As SqlCommand = Me.GetCommandwitherr(con, sqldata)
                    Dim sda As New SqlDataAdapter(dtc)
                    sda.Fill(ds)
                    Return ds
                End If
            End Using

        End Function

        ''' <summary>
        ''' The caller owns con; the command is only attached to it here and is neither opened nor
        ''' disposed.
        ''' </summary>
        Protected Overrides Function GetCommandwitherr(ByVal con As SqlConnection, sqldata As SqlObject.JoinInfo) As SqlCommand
            Dim mysqlstr As String = ""
            mysqlstr = sqldata.GetSQL
            Dim cmd = sqldata.GetCommand(mysqlstr)
            cmd.Connection = con
            Return cmd
        End Function

    End Class
End Namespace
