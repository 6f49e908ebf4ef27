Imports System.IO
Imports System.Xml.Serialization

Namespace Serialisation

    ''' <summary>
    ''' Keeps an object in an XML file.
    ''' </summary>
    Public Class XMLSerialise
        Public Property Path As String

        Public Sub Serialise(obj As Object)
            Using fs As New FileStream(Path, FileMode.Create)
                Dim xs As New XmlSerializer(obj.GetType())
                xs.Serialize(fs, obj)
            End Using
        End Sub

        ''' <summary>
        ''' The object in the file; Nothing when there is no file.
        ''' </summary>
        Public Function Deserialise(Of t)() As t
            If Not File.Exists(Path) Then Return Nothing
            Using fs As New FileStream(Path, FileMode.Open, FileAccess.Read)
                Dim xs As New XmlSerializer(GetType(t))
                Return CType(xs.Deserialize(fs), t)
            End Using
        End Function
    End Class

    Public Class XMLSerialiser
        Inherits XMLSerialise

        Public Sub New(spath As String)
            Path = spath
        End Sub
    End Class

End Namespace
