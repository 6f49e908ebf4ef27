Namespace Hash
''' <summary>
''' Two-level lookup: an outer Hashtable keyed by KeyA holds inner Hashtables keyed by KeyB, so each
''' item is found by a pair of keys.
''' </summary>
Public Class TwokeyHash
#Region "Public Functions"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns False and leaves item unchanged when either key is missing.
    ''' </summary>
    Public Function TryGetValue(ByVal KeyA As Object, ByVal KeyB As Object, ByRef item As Object) As Boolean
        Dim hash As Hashtable = GetHash(KeyA)

        If hash IsNot Nothing AndAlso hash.ContainsKey(KeyB) Then
            item = hash(KeyB)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns whichever value the inner table enumerates first. Hashtable order is unspecified, so
    ''' this may be any value under KeyA rather than the first one added.
    ''' </summary>
    Public Function TryGetFirstValue(ByVal KeyA As Object, ByRef ITEMC As Object) As Boolean
        Dim hash As Hashtable = GetHash(KeyA)

        If hash IsNot Nothing AndAlso hash.Count > 0 Then
            For Each it As Object In hash.Values
                ITEMC = it
                Return True
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Creates the inner table on the first use of KeyA. If the KeyA/KeyB pair already exists, the
    ''' stored item is kept and the new item is ignored.
    ''' </summary>
    Public Sub AddItem(ByVal KeyA As Object, ByVal KeyB As Object, ByVal item As Object)
        Dim hash As Hashtable = GetHash(KeyA)

        If hash Is Nothing Then
            hash = New Hashtable
            _Hashtable.Add(KeyA, hash)
            hash.Add(KeyB, item)
            Return
        End If

        If hash.ContainsKey(KeyB) = False Then
            hash.Add(KeyB, item)
        End If
    End Sub

    Public Function ContainsKey(ByVal KeyA As Object, ByVal KeyB As Object) As Boolean
        Dim hash As Hashtable = GetHash(KeyA)

        If hash IsNot Nothing Then
            Return hash.ContainsKey(KeyB)
        End If

        Return False
    End Function
    ''' <summary>
    ''' Returns True even when the inner table for KeyA is empty, as it is after AddDictionary.
    ''' </summary>
    Public Function ContainsKey(ByVal KeyA As Object) As Boolean
        Return _Hashtable.ContainsKey(KeyA)
    End Function
    Public Sub Clear()
        _Hashtable.Clear()
    End Sub

    ''' <summary>
    ''' Collects the KeyB entry, cast to c, from every inner table that has one; order follows
    ''' Hashtable enumeration.
    ''' </summary>
    Public Function GetKeyBList(Of c)(ByVal KeyB As Object) As List(Of c)
        Dim lst As New List(Of c)
        For Each hash As Hashtable In _Hashtable.Values
            If hash.ContainsKey(KeyB) Then
                lst.Add(CType(hash(KeyB), c))
            End If
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Flattens all inner tables into one list. Each value must be of type c, or the loop throws
    ''' InvalidCastException.
    ''' </summary>
    Public Function Values(Of c)() As List(Of c)
        Dim lst As New List(Of c)

        For Each hash As Hashtable In _Hashtable.Values
            For Each i As c In hash.Values
                lst.Add(i)
            Next
        Next

        Return lst
    End Function
    ''' <summary>
    ''' Registers an empty inner table without replacing one already there.
    ''' </summary>
    Public Sub AddDictionary(ByVal keya As Object)
        If _Hashtable.ContainsKey(keya) = False Then
            _Hashtable.Add(keya, New Hashtable)
        End If
    End Sub
    ''' <summary>
    ''' Returns the live inner table, so changes made through ht change this collection.
    ''' </summary>
    Public Function TryGetdict(ByVal keya As Object, ByRef ht As Hashtable) As Boolean
        If _Hashtable.ContainsKey(keya) Then
            ht = CType(_Hashtable(keya), Hashtable)
            Return True
        End If
        Return False
    End Function
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Outer table. Every value is a Hashtable, which the casts in this class rely on.
    ''' </summary>
    Protected _Hashtable As New Hashtable

    Private Function GetHash(ByVal keya As Object) As Hashtable
        If _Hashtable.ContainsKey(keya) Then
            Return CType(_Hashtable(keya), Hashtable)
        End If

        Return Nothing
    End Function

#End Region

End Class
End Namespace
