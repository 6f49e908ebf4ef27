Imports System.Runtime.CompilerServices

Namespace CSV

    ''' <summary>
    ''' Lists of keys and enum values kept as comma separated text ("1,4,7").
    ''' </summary>
    Public Module Converter

        ''' <summary>
        ''' The numbers in the text; empty and non-numeric items are left out.
        ''' </summary>
        Public Function Getlist(str As String) As List(Of Integer)
            Return Getlist(Of Integer)(str)
        End Function

        Public Function Getlist(Of t)(str As String) As List(Of t)
            Dim lst As New List(Of t)
            If String.IsNullOrEmpty(str) Then Return lst
            For Each s In str.Split(","c)
                Dim v = s.Trim()
                If v <> "" AndAlso IsNumeric(v) Then lst.Add(CType(CObj(CLng(v)), t))
            Next
            Return lst
        End Function

        <Extension>
        Public Function Getlonglist(str As String) As List(Of Long)
            Return Getlist(Of Long)(str)
        End Function

        Public Function GetEnumlist(Of t)(str As String) As List(Of t)
            Return Getlist(Of Integer)(str).Select(Function(i) CType([Enum].ToObject(GetType(t), i), t)).ToList()
        End Function

        ''' <summary>
        ''' True when the list holds the number of val (an enum counts as its number).
        ''' </summary>
        Public Function Contains(str As String, val As Object) As Boolean
            Return Getlonglist(str).Contains(Convert.ToInt64(val))
        End Function

        Public Function ContainsEval(str As String, val As Object) As Boolean
            Return Contains(str, val)
        End Function

        Public Function Tocsvstring(Of t)(lst As IEnumerable(Of t)) As String
            Return String.Join(",", lst)
        End Function

        Public Function GetPropertyFromLongs(lst As IEnumerable(Of Long)) As String
            Return Tocsvstring(lst)
        End Function

        ''' <summary>
        ''' Every value of the enum, as numbers.
        ''' </summary>
        Public Function GetPropertyFromAllenum(Of t)() As String
            Return String.Join(",", [Enum].GetValues(GetType(t)).Cast(Of Object).Select(Function(v) Convert.ToInt64(v)))
        End Function

        Public Function GetEnumallString(Of t)() As String
            Return GetPropertyFromAllenum(Of t)()
        End Function

        ''' <summary>
        ''' The names of the enum values in the list, for display ("Low, High").
        ''' </summary>
        Public Function GetEnumPropertyString(Of t)(str As String) As String
            Return String.Join(", ", GetEnumlist(Of t)(str).Select(Function(v) v.ToString().Replace("_", " ")))
        End Function
    End Module

End Namespace
