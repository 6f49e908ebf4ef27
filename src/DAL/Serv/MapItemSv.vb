' Unless TESTSERV is defined, this class imports DecodeSettings and implements its IServ, so that
' library can call GetMapItems and HasCreationTime. Other code reaches the single instance through
' Inst.
#If Not TESTSERV Then
Imports DecodeSettings
#End If


Namespace Serv
Public Class MapItemSv
    Inherits BaseService(Of OBJ.MapItem)
#If Not TESTSERV Then
    Implements DecodeSettings.IServ
#End If
    Private Shared _inst As MapItemSv
    Private prop As OBJ.MapItem.lProp = OBJ.MapItem.Prop

    Public Shared ReadOnly Property Inst As MapItemSv
        Get
            If _inst Is Nothing Then
                _inst = New MapItemSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()

    End Sub
    Public Function SampleFunction() As List(Of OBJ.MapItem)
        Dim jn = GetNewJoin()
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Sub DeletefromConnection(nmcon As Object) Implements IServ.DeletefromConnection

    End Sub

    Public Function GetMapItems(Optional con As Object = Nothing) As System.Collections.IList Implements IServ.GetMapItems
        ' CType throws if con is not an AMConnection. When con is Nothing, every map item is
        ' returned with its connection joined.
        Dim nmcon = CType(con, OBJ.AMConnection)
        Dim jn = GetNewJoin()
        With jn.InnerJoin(prop.AMConnection_Parent)
            If nmcon IsNot Nothing Then
                ' The key filter is attached to the connection join only when a connection was
                ' given.
                .Where(prop.PrimaryKey, nmcon.PrimaryKey)
            End If
        End With
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Overrides Function SaveObject(obj As OBJ.MapItem) As Boolean
        Return MyBase.SaveObject(obj)
    End Function

    Public Function HasCreationTime() As Boolean Implements DecodeSettings.IServ.HasCreationTime
        ' The message-part value is converted to Integer and matched against PartName; any match
        ' makes the result True.
        Dim creationtime As Integer = NMPApp.MessageParts.TimeCreatedString
        Dim jn = GetNewJoin()
        jn.Where(prop.PartName, creationtime)
        Return GetListFromQuery(jn.GetMe).Count > 0
    End Function
End Class
End Namespace
