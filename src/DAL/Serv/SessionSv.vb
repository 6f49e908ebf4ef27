' A single-instance service for itSession rows. Each method builds a fresh JoinInfo from
' GetNewJoin and adds conditions using columns from the cached itSession.Prop. It then either
' reads rows as a list, a hashtable or a single object, or runs a delete or update through
' PerformActionQuery. Updates target one row by primary key and take their column names as strings
' from the caller.
Imports DAL.OBJ
Imports NMPApp
Namespace Serv
Public Class SessionSv
    Inherits BaseService(Of OBJ.itSession)
#Region "SINGLETONE CODE"
    Private Shared _inst As SessionSv
    Public Shared ReadOnly Property Inst() As SessionSv
        Get
            If _inst Is Nothing Then
                _inst = New SessionSv
            End If
            Return _inst
        End Get
    End Property
    Private prop As itSession.lProp
    Private Sub New()
        prop = itSession.Prop
    End Sub
#End Region
    ''' <summary>
    ''' Deletes every session row whose EGM_ID matches the EGM_ID exposed by the interface.
    ''' </summary>
    Public Sub DeletFromEGM(egm As NMPApp.PlaySafe.IEGM)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        jn.Where(prop.EGM_ID, egm.EGM_ID)
        Me.PerformActionQuery(jn.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.delete)
        jn = Nothing
    End Sub
    Public Function ZHasOneFromegmpk(egmpk As Integer) As Boolean
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Top(1) limits the read to one row, which is enough to tell whether any exists.
        jn.Top(1)
        jn.Where(prop.EGM_ID, egmpk)
        If Me.GetListFromQuery(jn.GetMe).Count > 0 Then Return True
        jn = Nothing
        Return False
    End Function
    ''' <summary>
    ''' Both assignments go into a single update statement restricted to the row with primary key
    ''' pk; the column names are used exactly as the caller passes them.
    ''' </summary>
    Public Sub UpdateTwoPropertyFromSession_ID(sprop1 As String, value1 As Object, sprop2 As String, value2 As Object, pk As Long)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        jn.AddUpdate(sprop1, value1)
        jn.AddUpdate(sprop2, value2)
        jn.Where(prop.PrimaryKey, pk)
        Me.PerformActionQuery(jn.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.update)

        jn = Nothing
    End Sub
    Public Sub UpdateOneProperty(sprop As String, value As Object, pk As Long)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        jn.AddUpdate(sprop, value)
        jn.Where(prop.PrimaryKey, pk)
        Me.PerformActionQuery(jn.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.update)

        jn = Nothing
    End Sub
    Public Function SampleFunction() As List(Of DAL.OBJ.itSession)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    Public Function GetNoNextUpdate() As Hashtable
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' The condition is raw text built from the column name, so only rows whose FirstNextUpdate
        ' is NULL are returned.
        jn.Where(prop.FirstNextUpdate & " is Null")

        Return Me.GetHashTableFromQuery(jn.GetMe)
    End Function
    Public Function GetBetween(startpk As Integer, endpk As Integer) As List(Of DAL.OBJ.itSession)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Both bounds are inclusive: startpk 10 and endpk 12 return keys 10, 11 and 12.
        jn.WhereGreaterorEqual(prop.PrimaryKey, startpk)
        jn.WhereLessorEqual(prop.PrimaryKey, endpk)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    ''' <summary>
    ''' Generic so callers receive their own itSession subtype; returns the first row read, or
    ''' Nothing when no row has this key.
    ''' </summary>
    Public Function GetByPk(Of t As {New, OBJ.itSession})(pk As Long) As t
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        jn.Where(prop.PrimaryKey, pk)
        Dim l = Me.GetListFromQuery(jn.GetMe)
        If l.Count > 0 Then
            Return l(0)
        End If
        jn = Nothing
        Return Nothing
    End Function
    Public Overrides Function SaveObject(obj As OBJ.itSession) As Boolean
        Return MyBase.SaveObject(obj)
    End Function
End Class
End Namespace
