' Serves connection records from the database through one shared instance reached by Inst. Each
' query builds a join from the base service, filters on the connection type column, sorts by name
' and hands the query to GetListFromQuery or GetOne. The input queries also outer-join the
' splitter and the file-map chain. They then call CreateNewFMappingifBlank on the results so that
' callers get a file mapping to work with. The class also serves DecodeSettings through
' IConnectionServ, which exposes the name column and GetConnections.
Imports SQLLib.SqlObject
Imports DAL.OBJ
Imports NMPApp

Namespace Serv
Public Class AMConnectionSv : Inherits BaseService(Of AMConnection) : Implements DecodeSettings.IConnectionServ

    Private Shared _inst As AMConnectionSv
    ''' <summary>
    ''' Column descriptors for AMConnection, used to name fields in the filters, joins and sort
    ''' orders below.
    ''' </summary>
    Private prop As AMConnection.lProp = AMConnection.Prop
    ''' <summary>
    ''' Created on first read and reused after that, so every caller shares one service.
    ''' </summary>
    Public Shared ReadOnly Property Inst() As AMConnectionSv
        Get
            If _inst Is Nothing Then _inst = New AMConnectionSv
            Return _inst
        End Get
    End Property

    Public ReadOnly Property ConnectionNameProperty() As Object Implements DecodeSettings.IConnectionServ.ConnectionNameProperty
        Get
            Return prop.AMName
        End Get
    End Property
    ''' <summary>
    ''' Private so that instances can only be obtained through Inst.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Function SampleFunction() As List(Of AMConnection)
        Dim sqldata As JoinInfo = GetNewJoin()
        Return GetListFromQuery(sqldata.GetMe)
    End Function
    ''' <summary>
    ''' Returns the first connection of the given type, sorted by name, with its splitter and file
    ''' map loaded; for File connections the file mapping is also filled in if it is blank.
    ''' </summary>
    Public Function GetoneInputConnections(Of t As {New, AMConnection})(Optional atype As ConnectionTypes = ConnectionTypes.Persentec) As t
        Dim sqldata As JoinInfo(Of t) = GetNewJoin(Of t)()
        sqldata.Where(prop.ConType, atype)
        ' Outer joins keep connections that have no splitter or file map.
        sqldata.OuterJoin(prop.Splitter_Parent)
        sqldata.OuterJoin(prop.AMCFileMapInfo_Parent).OuterJoin(AMCFileMapInfo.Prop.Site_Parent)
        sqldata.OrderAscending(prop.AMName)
        Dim ao As AMConnection
        ao = GetOne(sqldata.GetMe)
        If atype = ConnectionTypes.File Then
            ao.CreateNewFMappingifBlank()
        End If
        Return ao
    End Function

    Public Function GetFileInputConnections(Of t As {New, AMConnection})() As IList
        Dim sqldata As JoinInfo(Of t) = GetNewJoin(Of t)()
        sqldata.Where(prop.ConType, ConnectionTypes.File)
        sqldata.OuterJoin(prop.Splitter_Parent)
        sqldata.OuterJoin(prop.AMCFileMapInfo_Parent).OuterJoin(AMCFileMapInfo.Prop.Site_Parent)
        sqldata.OrderAscending(prop.AMName)
        Dim ao As IList = GetListFromQuery(sqldata.GetMe)
        For Each amc As AMConnection In ao
            amc.CreateNewFMappingifBlank()
        Next
        Return ao
    End Function
    ''' <summary>
    ''' Builds the allowed types as a list: with bincludefiles False only Persentec is matched, and
    ''' with True both Persentec and File are matched. Every returned connection then gets its file
    ''' mapping filled in if it is blank.
    ''' </summary>
    Public Function GetConnections(Optional bincludefiles As Boolean = False) As IList Implements DecodeSettings.IConnectionServ.GetConnections
        Dim lsttypes As New List(Of ConnectionTypes)
        lsttypes.Add(ConnectionTypes.Persentec)
        If bincludefiles Then lsttypes.Add(ConnectionTypes.File)
        Dim sqldata As JoinInfo = GetNewJoin()

        sqldata.WhereIn(prop.ConType, lsttypes)
        sqldata.OuterJoin(prop.Splitter_Parent)
        sqldata.OuterJoin(prop.AMCFileMapInfo_Parent).OuterJoin(AMCFileMapInfo.Prop.Site_Parent)
        sqldata.OrderAscending(prop.AMName)
        Dim ao As IList = GetListFromQuery(sqldata.GetMe)
        For Each amc As AMConnection In ao
            amc.CreateNewFMappingifBlank()
        Next
        Return ao
    End Function
    Public Function GetwebOutputConnections() As List(Of AMConnection)
        Dim lst As New List(Of Output.OutputTypes)
        lst.Add(Output.OutputTypes.WebConnection)
        lst.Add(Output.OutputTypes.FirstWebAudit)
        Dim sqldata As JoinInfo = GetNewJoin()
        ' The filter values come from Output.OutputTypes rather than ConnectionTypes; the two web
        ' output kinds are matched against the same type column.
        sqldata.WhereIn(prop.ConType, lst)
        sqldata.OrderAscending(prop.AMName)
        Return GetListFromQuery(sqldata.GetMe)
    End Function
    Public Function GetOutputConnections() As List(Of AMConnection)
        Dim sqldata As JoinInfo = GetNewJoin()
        ' Every connection type other than Persentec passes this filter, and no parents are
        ' joined.
        sqldata.WhereNotEqual(prop.ConType, ConnectionTypes.Persentec)
        sqldata.OrderAscending(prop.AMName)
        Return GetListFromQuery(sqldata.GetMe)
    End Function
    Public Function GetPassthroughConnections() As List(Of AMConnection)
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.Where(prop.ConType, Output.OutputTypes.Passthrough)
        sqldata.OrderAscending(prop.AMName)
        Return GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function GetmemberPassthroughConnections() As List(Of AMConnection)
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.Where(prop.ConType, Output.OutputTypes.memberPassthrough)
        sqldata.OrderAscending(prop.AMName)
        Return GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function GetValueOutputConnections() As List(Of AMConnection)
        Dim lst As New List(Of Output.OutputTypes)
        lst.Add(Output.OutputTypes.FirstValueAudit)
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.WhereIn(prop.ConType, lst)
        sqldata.OrderAscending(prop.AMName)
        Return GetListFromQuery(sqldata.GetMe)
    End Function

End Class


End Namespace
