' Runs the queries for AMConnection rows through one shared instance. Each public query builds a
' join description with GetNewJoin, filters it on the connection type column, and usually sorts it
' by AMName. It then passes the result of GetMe to the base class's GetOne or GetListFromQuery.
' The input-side lookups outer-join the splitter and file-map parents, so rows without those
' parents still come back, and then call CreateNewFMappingifBlank on the results. The cached prop
' field supplies the column descriptors for every filter and sort.
Imports System.Data.SqlClient
Imports CR.DB.BaseService.AccessType
Imports CR.Connections
Imports NMPApp.IntConnections
Imports NMPApp

Namespace Serv
Public Class AMConnectionSv
    Inherits BaseService(Of OBJ.AMConnection)
    Implements DecodeSettings.IConnectionServ
    ''' <summary>
    ''' Holds the single instance, which is created on the first read of Inst and reused after that.
    ''' </summary>
    Private Shared _inst As AMConnectionSv

    ''' <summary>
    ''' Column descriptors for AMConnection, fetched once in the constructor and used by every query
    ''' below.
    ''' </summary>
    Private prop As OBJ.AMConnection.lProp

    Public Shared ReadOnly Property Inst() As AMConnectionSv
        Get
            If _inst Is Nothing Then _inst = New AMConnectionSv
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Exposes the AMName column descriptor through the IConnectionServ interface.
    ''' </summary>
    ReadOnly Property ConnectionNameProperty As Object Implements DecodeSettings.IConnectionServ.ConnectionNameProperty
        Get
            Return prop.AMName
        End Get
    End Property

    ''' <summary>
    ''' The constructor is private, so instances come only through Inst.
    ''' </summary>
    Private Sub New()
        prop = OBJ.AMConnection.Prop
    End Sub


    'Don't forget to add a join for most times you will be making a query so you can get parent objects
    Public Function SampleFunction() As List(Of OBJ.AMConnection)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' GetOne takes the first match of the requested type, which is the lowest AMName because the
    ''' query is sorted ascending first. Only file connections get a blank file mapping filled in.
    ''' </summary>
    Public Function GetoneInputConnections(Of t As {New, OBJ.AMConnection})(Optional ByVal atype As ConnectionTypes = ConnectionTypes.InputConnection) As t
        Dim sqldata As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)
        sqldata.Where(prop.ConType, atype)
        sqldata.OuterJoin(prop.Splitter_Parent)
        sqldata.OuterJoin(prop.AMCFileMapInfo_Parent)
        sqldata.OrderAscending(prop.AMName)
        Dim obj = MyBase.GetOne(sqldata.GetMe)
        If atype = ConnectionTypes.FileConnection Then obj.CreateNewFMappingifBlank()
        Return obj
    End Function
    ''' <summary>
    ''' With bincludefiles False the filter is ConType IN (InputConnection). With True it becomes IN
    ''' (InputConnection, FileConnection).
    ''' </summary>
    Public Function GetConnections(Optional bincludefiles As Boolean = False) As IList
        Dim lst As New List(Of ConnectionTypes)
        lst.Add(ConnectionTypes.InputConnection)
        If bincludefiles Then
            lst.Add(ConnectionTypes.FileConnection)
        End If
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.WhereIn(prop.ConType, lst)
        ' Outer joins keep connections that have no splitter or file-map parent.
        sqldata.OuterJoin(prop.Splitter_Parent)
        sqldata.OuterJoin(prop.AMCFileMapInfo_Parent)
        sqldata.OrderAscending(prop.AMName)
        Dim lstx As IList = MyBase.GetListFromQuery(sqldata.GetMe)
        ' Every returned row gets CreateNewFMappingifBlank, whatever its type.
        For Each obj As OBJ.AMConnection In lstx
            obj.CreateNewFMappingifBlank()
        Next
        Return lstx
    End Function

    ''' <summary>
    ''' Matches ConType against the two web output kinds. This query has no parent joins, so no
    ''' parents are loaded.
    ''' </summary>
    Public Function GetwebOutputConnections() As List(Of OBJ.AMConnection)
        Dim lst As New List(Of Output.OutputTypes)
        lst.Add(Output.OutputTypes.webdotconfig)
        lst.Add(Output.OutputTypes.webjson)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.WhereIn(prop.ConType, lst)

        sqldata.OrderAscending(prop.AMName)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function GetOutputConnections() As List(Of OBJ.AMConnection)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Returns every type except InputConnection, so file connections are included as well.
        sqldata.WhereNotEqual(prop.ConType, ConnectionTypes.InputConnection)
        sqldata.OrderAscending(prop.AMName)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function GetPassthroughConnections() As List(Of OBJ.AMConnection)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.Where(prop.ConType, NMPApp.Output.OutputTypes.Passthrough)
        sqldata.OrderAscending(prop.AMName)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function GetmemberPassthroughConnections() As List(Of OBJ.AMConnection)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.Where(prop.ConType, NMPApp.Output.OutputTypes.memberViewerPassthrough)
        sqldata.OrderAscending(prop.AMName)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' WhereIn with a one-item list returns the same rows as an equality filter on Valuetable.
    ''' </summary>
    Public Function GetValueOutputConnections() As List(Of OBJ.AMConnection)
        Dim lst As New List(Of NMPApp.Output.OutputTypes)
        lst.Add(NMPApp.Output.OutputTypes.Valuetable)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.WhereIn(prop.ConType, lst)
        sqldata.OrderAscending(prop.AMName)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

#Region "Helper Methods"

#End Region

End Class

End Namespace
