Imports CR
Module dictionaryExtensions

''' <summary>
''' get IDDictionary From List
''' </summary>
''' <typeparam name="t">type of unigue key</typeparam>
Public Function GetIDDictionary(Of c As {IUniqueIDObject}, t)(lst As List(Of c)) As Dictionary(Of t, c)
    Dim dict As New Dictionary(Of t, c)
    For Each obj As c In lst
        ' Add throws on a duplicate primary key, so the list must hold unique keys.
        dict.Add(obj.PrimaryKey, obj)
    Next
    Return dict
End Function
''' <summary>
''' add objects to dictionary - if key already there no change
''' </summary>
Public Sub AddFromList(Of t, c As {IUniqueIDObject})(dict As Dictionary(Of t, c), lst As List(Of c))
    For Each obj As c In lst
        ' On a duplicate key the entry already in the dictionary is kept.
        If Not dict.ContainsKey(obj.PrimaryKey) Then dict.Add(obj.PrimaryKey, obj)
    Next
End Sub
End Module
