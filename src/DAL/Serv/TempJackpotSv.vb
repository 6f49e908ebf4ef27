' Reads and relinks temporary jackpot readings attached to EGM jackpot levels. UpdateEjlparent
' moves readings from one level to another. _GetWirelyJackpots selects recent readings at or above
' a threshold for a set of level keys passed as CSV. It inner-joins up through EGM, machine group
' and site, so readings missing any link are excluded. Data-table loading is overridden to use its
' own connection for each call.
Imports DAL.OBJ
Imports SQLLib
Imports SQLLib.SqlObject
Imports CR.Extens
Imports System.Data.SqlClient

Namespace Serv
Public Class TempJackpotSv
    Inherits BaseService(Of TempJackpot)

#Region "SINGLETON CODE"

    Private Sub New()
        prop = TempJackpot.Prop
    End Sub

    Private Shared _inst As TempJackpotSv
    Public Shared ReadOnly Property Inst() As TempJackpotSv
        Get
            If _inst Is Nothing Then _inst = New TempJackpotSv
            Return _inst
        End Get
    End Property
#End Region

    Private prop As TempJackpot.lProp

    ''' <summary>
    ''' Every reading attached to ejl is reassigned to newparent in a single update.
    ''' </summary>
    Public Function UpdateEjlparent(ejl As EGMJackpotLevel, newparent As EGMJackpotLevel)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.AddUpdate(prop.EGMJackpotLevel_Parent, newparent)
        jn.Where(prop.EGMJackpotLevel_Parent, ejl)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Update)

    End Function

    Public Function SampleFunction() As List(Of TempJackpot)
        Dim jn As JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    Public Function _GetWirelyJackpots(ejlpks As String, threshold As Double, lastupdate As DateTime) As List(Of TempJackpot)
        ' from Ejlparent
        ' where ejlparent.pk in (ejlpks.tolist)
        ' and readtime > lastupdate
        ' and jakcpot > 100 = threshold
        Dim jkc100 As Long = 100 * threshold
        ' Turns the comma-separated key string into the integer list used by WhereIn below.
        Dim ejll As List(Of Integer) = CR.CSV.Converter.Getlist(ejlpks)

        Dim jn As JoinInfo = GetNewJoin()
        jn.WhereGreaterorEqual(prop.Jackpot, jkc100)
        ' Strictly greater, so a reading timed exactly at lastupdate is not returned again.
        jn.WhereGreater(prop.ReadTime, lastupdate)
        Dim tejl As JoinInfo = jn.InnerJoin(prop.EGMJackpotLevel_Parent)
        tejl.WhereIn(prop.PrimaryKey, ejll)
        tejl.InnerJoin(EGMJackpotLevel.Prop.EGM_Parent).InnerJoin(EGM.Prop.MachineGroup_Parent).
            InnerJoin(MachineGroup.Prop.Site_Parent)
        Return Me.GetListFromQuery(jn.GetMe)

    End Function

    ''' <summary>
    ''' Opens a fresh connection for each call and fills a DataTable from the command. If the
    ''' connection does not open, the function returns Nothing. Using disposes the connection after
    ''' the fill.
    ''' </summary>
    Protected Overrides Function GetDataTableWithErr(sqldata As JoinInfo) As DataTable

        Using conn As New SqlConnection()
            If Me.GetConnectionOpen(conn, Nothing) Then
                Dim cmd As SqlCommand = Me.GetCommandwitherr(conn, sqldata)
                Dim da As New SqlDataAdapter(cmd)
                Dim dt As New DataTable
                da.Fill(dt)
                Return dt
            End If
        End Using
    End Function

    ''' <summary>
    ''' Passes the call straight to the base implementation.
    ''' </summary>
    Protected Overrides Function GetCommandwitherr(con As SqlConnection, sqldata As JoinInfo) As SqlCommand
        Return MyBase.GetCommandwitherr(con, sqldata)
    End Function


End Class
End Namespace
