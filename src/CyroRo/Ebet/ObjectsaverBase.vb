' Abstract base for objects that wrap a DataRow and are saved through the shared BPService as an
' IDbObject. Subclasses supply the table name, the primary-key field and the field list, and
' inherit row reading and the save call. GetPropvalue looks up a column by the FieldNames member
' name and returns Nothing for DBNull, for a Nothing row, or for a failed lookup.
Imports SQLLib
Imports SQLLib.ObjectBased
Imports System.Data.SqlClient
Imports DAL.Serv
Imports NMPApp.Ebet

Namespace Ebet
Public MustInherit Class ObjectsaverBase
    Implements IDbObject
#Region "Fields"
    Protected _dr As Data.DataRow
    ''' <summary>
    ''' Left for subclasses to set; while it is Nothing, GetPropvalue failures are not logged.
    ''' </summary>
    Protected _logger As CR.Logging.ALogBase
#End Region
#Region "MustOverride"
    Public MustOverride ReadOnly Property TableName As String Implements IDbObject.TableName
    Public MustOverride ReadOnly Property PKObject As ObjectBased.FieldnameObject Implements IDbObject.PKObject
    ''' <summary>
    ''' Get the list of  fields (field name and neweest value) for this object
    ''' </summary>
    ''' <returns>Not Nothing</returns>
    ''' <remarks></remarks>
    Public MustOverride Function GetLstFields() As List(Of IFieldnameObject)
#End Region

    Sub New()
    End Sub
    Public Sub New(dr As Data.DataRow)
        _dr = dr
    End Sub

    Public Sub SaveMe()
        BPService.Inst.SaveIDbObject(Me)
    End Sub

    ''' <summary>
    ''' Overridable so a subclass can request updates instead of inserts; the default is always
    ''' insert.
    ''' </summary>
    Public Overridable ReadOnly Property ShouldInsert As Boolean Implements IDbObject.ShouldInsert
        Get
            Return True
        End Get
    End Property

    Public Property Connection As Data.SqlClient.SqlConnection Implements IDbObject.Connection

    Public Property Ex As SqlException Implements IDbObject.Ex

    ''' <summary>
    ''' Has no NULL_VALUE guard, so a sentinel member is looked up as a column name and normally
    ''' ends in the catch, returning Nothing.
    ''' </summary>
    Public Function GetPropvalue(eprop As FieldNames) As Object
        Try
            If _dr IsNot Nothing Then
                Dim ov As Object = _dr.Item(eprop.ToString)
                If ov Is DBNull.Value Then
                    Return Nothing
                Else
                    Return ov
                End If
            Else
                Return Nothing
            End If

        Catch exc As Exception
            If _logger IsNot Nothing Then
                _logger.LogException("GetPropvalue", exc)
            End If
        End Try
        Return Nothing
    End Function
End Class
End Namespace
