Imports DecodeSettings

''' <summary>
''' Builds the map trees of a connection from its stored map items, and decodes a message line
''' by every top-level map of a list.
''' </summary>
Public Class Decoder

    ''' <summary>A decoder that a mapping screen decodes its lines with.</summary>
    Public Interface IDecoder
        Sub Refresh()
        WriteOnly Property Logger As CR.Logging.ALog
        Function Decode(Of t)(line As String) As t
    End Interface

    ''' <summary>
    ''' The stored items of the connection (all of them when con is Nothing), each in a holder
    ''' from MapItemHolder.Builder, hung under the item whose PrimaryKey is its MapParent_ID and
    ''' sorted by ItemIndex. Returns the top-level holders; an item whose parent is not among
    ''' them is left out.
    ''' </summary>
    Public Shared Function LoadmapItems(serv As IServ, Optional con As Object = Nothing) As List(Of MapItemHolder)
        Dim holders As New List(Of MapItemHolder)
        Dim items As IList = serv.GetMapItems(con)
        If items IsNot Nothing Then
            For Each mi As IMapItem In items
                If MapItemHolder.Builder IsNot Nothing Then
                    holders.Add(CType(MapItemHolder.Builder.GetNewMapHolder(mi), MapItemHolder))
                Else
                    holders.Add(New MapItemHolder(mi))
                End If
            Next
        End If
        Dim byKey As New Dictionary(Of Integer, MapItemHolder)
        For Each h In holders
            If h.m.PrimaryKey IsNot Nothing Then byKey(CInt(h.m.PrimaryKey)) = h
        Next
        Dim top As New List(Of MapItemHolder)
        For Each h In holders
            If h.IsTopLevel Then
                top.Add(h)
            ElseIf byKey.ContainsKey(h.m.MapParent_ID) Then
                byKey(h.m.MapParent_ID).AddHolder(h)
            End If
        Next
        For Each h In top
            h.sortChildren()
        Next
        top.Sort()
        Return top
    End Function

    ''' <summary>
    ''' Decodes msg by each top-level map of lst into a new t, in list order; a map that does
    ''' not fit the message still gives its t, with IsUnaccepdableLength set and the map's error
    ''' held by its items. stype is the enum of the part names.
    ''' </summary>
    Public Shared Function Decodelist(Of t As {IUnnaceptable, New})(lst As List(Of MapItemHolder), msg As String, stype As Object) As List(Of t)
        Dim result As New List(Of t)
        If lst Is Nothing Then Return result
        Dim tw As MivaLio.STypes.TDWrapper = MivaLio.STypes.Discover.GetWrapper(Of t)()
        For Each mh As MapItemHolder In lst
            If mh Is Nothing Then Continue For
            mh.ClearErrorsandMappedStrings()
            Dim obj As New t
            mh.GetString(If(msg, ""), tw, obj, False)
            result.Add(obj)
        Next
        Return result
    End Function

End Class
