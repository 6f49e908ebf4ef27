Namespace Dicts

    ''' <summary>
    ''' Values found by two keys: a dictionary of key A to a dictionary of key B to the value.
    ''' </summary>
    Public Class TwokeyDictionary(Of ka, kb, v)
        Private ReadOnly _dict As New Dictionary(Of ka, Dictionary(Of kb, v))

        ''' <summary>
        ''' Adds the value unless the pair of keys already holds one.
        ''' </summary>
        Public Sub AddItem(keya As ka, keyb As kb, item As v)
            Dim d As Dictionary(Of kb, v) = Nothing
            If Not _dict.TryGetValue(keya, d) Then
                d = New Dictionary(Of kb, v)
                _dict.Add(keya, d)
            End If
            If Not d.ContainsKey(keyb) Then d.Add(keyb, item)
        End Sub

        Public Function TryGetValue(keya As ka, keyb As kb, ByRef item As v) As Boolean
            Dim d As Dictionary(Of kb, v) = Nothing
            Return _dict.TryGetValue(keya, d) AndAlso d.TryGetValue(keyb, item)
        End Function

        Public Function ContainsKey(keya As ka, keyb As kb) As Boolean
            Dim d As Dictionary(Of kb, v) = Nothing
            Return _dict.TryGetValue(keya, d) AndAlso d.ContainsKey(keyb)
        End Function

        Public Sub Remove(keya As ka, keyb As kb)
            Dim d As Dictionary(Of kb, v) = Nothing
            If _dict.TryGetValue(keya, d) Then
                d.Remove(keyb)
                If d.Count = 0 Then _dict.Remove(keya)
            End If
        End Sub

        Public Sub Clear()
            _dict.Clear()
        End Sub

        ''' <summary>
        ''' The inner dictionaries, one for each key A.
        ''' </summary>
        Public ReadOnly Property Dicts As Dictionary(Of ka, Dictionary(Of kb, v)).ValueCollection
            Get
                Return _dict.Values
            End Get
        End Property

        ''' <summary>
        ''' The values under key A (none when it is not there).
        ''' </summary>
        Public Function GetKeyAValues(keya As ka) As Dictionary(Of kb, v).ValueCollection
            Dim d As Dictionary(Of kb, v) = Nothing
            If _dict.TryGetValue(keya, d) Then Return d.Values
            Return New Dictionary(Of kb, v)().Values
        End Function

        Public ReadOnly Property Values As List(Of v)
            Get
                Return _dict.Values.SelectMany(Function(d) d.Values).ToList()
            End Get
        End Property

        ''' <summary>
        ''' The first value added, or defaultitem when there is none.
        ''' </summary>
        Public Function GetFirstItem(defaultitem As v) As v
            For Each d In _dict.Values
                For Each it In d.Values
                    Return it
                Next
            Next
            Return defaultitem
        End Function

        ''' <summary>
        ''' A new dictionary holding the values that keep returns True for.
        ''' </summary>
        Public Function GetDictNewdict(keep As Func(Of v, Boolean)) As TwokeyDictionary(Of ka, kb, v)
            Dim nd As New TwokeyDictionary(Of ka, kb, v)
            For Each pa In _dict
                For Each pb In pa.Value
                    If keep(pb.Value) Then nd.AddItem(pa.Key, pb.Key, pb.Value)
                Next
            Next
            Return nd
        End Function
    End Class

    ''' <summary>
    ''' A list of values for each key.
    ''' </summary>
    Public Class DictionaryOfList(Of k, v)
        Private ReadOnly _dict As New Dictionary(Of k, List(Of v))

        Public Sub Add(key As k, item As v)
            Dim l As List(Of v) = Nothing
            If Not _dict.TryGetValue(key, l) Then
                l = New List(Of v)
                _dict.Add(key, l)
            End If
            l.Add(item)
        End Sub

        Public Function ContainsKey(key As k) As Boolean
            Return _dict.ContainsKey(key)
        End Function

        Public Function ItemList(key As k) As List(Of v)
            Dim l As List(Of v) = Nothing
            If _dict.TryGetValue(key, l) Then Return l
            Return New List(Of v)
        End Function
    End Class

End Namespace
