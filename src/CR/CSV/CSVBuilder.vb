Imports System.ComponentModel

Namespace CSV

    ''' <summary>
    ''' CSV text from a list of objects: a header of their public properties, then a line each.
    ''' </summary>
    Public Module CSVBuilder

        Private Function Props(lst As IList) As PropertyDescriptorCollection
            If lst Is Nothing OrElse lst.Count = 0 OrElse lst(0) Is Nothing Then Return New PropertyDescriptorCollection(Nothing)
            Return TypeDescriptor.GetProperties(lst(0).GetType())
        End Function

        Public Function GetColumns(lst As IList) As String
            Return String.Join(",", Props(lst).Cast(Of PropertyDescriptor).Select(Function(p) Quote(p.Name))) & vbCrLf
        End Function

        Public Function GetDatastring(lst As IList) As String
            Dim pc = Props(lst)
            Dim sb As New Text.StringBuilder
            For Each o In lst
                sb.Append(String.Join(",", pc.Cast(Of PropertyDescriptor).Select(Function(p) Quote(Format(p.GetValue(o)))))).Append(vbCrLf)
            Next
            Return sb.ToString()
        End Function

        Private Function Format(v As Object) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is Date Then Return GetLongDate(CDate(v))
            Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' A value holding a comma, quote or line break goes in quotes, its quotes doubled.
        ''' </summary>
        Public Function Quote(s As String) As String
            If s.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return s
            Return """" & s.Replace("""", """""") & """"
        End Function
    End Module

    ''' <summary>
    ''' An object that gives its own CSV line.
    ''' </summary>
    Public Interface ICSVObject
        ReadOnly Property CSV As String
    End Interface

    Public Module File
        ''' <summary>
        ''' Writes the header line, then each object's CSV line.
        ''' </summary>
        Public Sub CreateFile(Of t As ICSVObject)(lst As IEnumerable(Of t), filename As String, columns As String)
            Using sw As New IO.StreamWriter(filename, False)
                sw.WriteLine(columns)
                For Each o In lst
                    sw.WriteLine(o.CSV)
                Next
            End Using
        End Sub
    End Module

End Namespace
