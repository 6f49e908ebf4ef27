' Serves MapItem rows through a shared instance and implements IServ for callers that work with
' any service through that interface. GetMapItems joins each item to its AMConnection and
' optionally narrows the result to one connection. HasCreationTime tests whether any item has the
' part name value 8.
Imports SQLLib.SqlObject
Imports DecodeSettings
Imports DAL.OBJ

Namespace Serv
Public Class MapItemSv
    Inherits BaseService(Of MapItem)
    Implements IServ
    Private Shared _inst As MapItemSv
#Region "Table Specific"
    Shared ReadOnly Property Inst As MapItemSv
        Get
            If _inst Is Nothing Then _inst = New MapItemSv
            Return _inst
        End Get
    End Property

    Dim prop As MapItem.lProp
    Private Sub New()
        prop = MapItem.Prop
    End Sub

    Public Function SampleFunction() As List(Of MapItem)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        Return GetListFromQuery(ji.GetMe)
    End Function

    Public Sub DeletefromConnection(ByVal nmcon) Implements IServ.DeletefromConnection

    End Sub

    ''' <summary>
    ''' con arrives as Object and is converted to AMConnection, so a value of another type fails at
    ''' the conversion. Nothing returns every item that has a connection.
    ''' </summary>
    Public Function GetMapItems(Optional con As Object = Nothing) As System.Collections.IList Implements IServ.GetMapItems
        Dim nmcon As AMConnection = con
        Dim ji = GetNewJoin()
        With ji.InnerJoin(prop.AMConnection_Parent)
            ' The filter is added to the object returned by InnerJoin, inside the With block.
            If Not nmcon Is Nothing Then .Where(prop.PrimaryKey, nmcon.PrimaryKey)
        End With
        Return (GetListFromQuery(ji.GetMe))
    End Function


    ''' <summary>
    ''' Adds nothing to the base save.
    ''' </summary>
    Public Overrides Function SaveObject(obj As MapItem) As Boolean
        Return MyBase.SaveObject(obj)
    End Function

    ''' <summary>
    ''' True when at least one row has PartName 8; it loads the whole matching list to count it.
    ''' </summary>
    Public Function HasCreationTime() As Boolean Implements IServ.HasCreationTime
        Dim partime As Integer = 8
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.Where(prop.PartName, partime)
        Return GetListFromQuery(ji.GetMe).Count > 0
    End Function


#End Region
End Class
End Namespace
