' Saves and loads one object per form and type as an XML file under the registry's document
' folder. The shared path builder creates an AmRegistry the first time it is needed, makes sure
' the Objects folder exists, and names the file after the form and the generic type. Saving
' serialises whatever the subclass returns from Serobj. Loading either assigns the result back
' through Serobj or, through the shared function, returns it directly. Failures are reported
' through the ByRef error string instead of being thrown.
Imports CR.FilesandDir
Imports NMPApp
Imports System.IO
Imports System.Xml.Serialization
Namespace Misc
Public MustInherit Class SerialiserObject(Of t)


    ''' <summary>
    ''' Because the class is generic, each closed type such as SerialiserObject(Of objser) has its
    ''' own copy of this shared field.
    ''' </summary>
    Private Shared reg As AmRegistry
    Private Shared Function Getpath(frm As Form) As String
        If reg Is Nothing Then
            reg = New AmRegistry

        End If
        Dim sPath As String = reg.DocumentPath & "\Objects"
        System.IO.Directory.CreateDirectory(sPath)
        ' For example, a form named frmReports with t = objser gives
        ' "<DocumentPath>\Objects\frmReports_objser.xml".
        sPath &= "\" & frm.Name & "_" & GetType(t).Name & ".xml"
        Return sPath
    End Function

    Public Sub DeleteSerialdata(gv As t, frm As Form)
        Dim sPath As String = Getpath(frm)
        ' Any failure here is swallowed, so the caller gets no sign that the file is still there.
        Try
            If System.IO.File.Exists(sPath) Then
                System.IO.File.Delete(sPath)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub SaveSerialData(frm As Form, ByRef serr As String)
        Dim sPath As String = Getpath(frm)
        Try

            If System.IO.File.Exists(sPath) Then
                System.IO.File.Delete(sPath)
            End If
            ' serr is only written when something fails, so callers should clear it before the
            ' call if they test it afterwards.
            XMLSerialise(sPath, serr)
        Catch ex As Exception
            serr = ex.Message
        End Try
    End Sub
    Public Sub XMLSerialise(_path As String, ByRef serr As String)
        Try
            DirectoryCreator.CreateDirectory(_path)
            Dim serializer As New XmlSerializer(GetType(t))
            If IO.File.Exists(_path) Then
                IO.File.Delete(_path)
            End If
            Using writer As TextWriter = New StreamWriter(_path)
                ' The object written is whatever the subclass hands back from Serobj, not
                ' necessarily Me.
                serializer.Serialize(writer, Serobj)
            End Using
        Catch ex As Exception
            serr = ex.Message
        End Try

    End Sub


    Public Sub DeSerialiseMyObject(frm As Form, ByRef serr As String)
        Try
            Dim sPath As String = Getpath(frm)

            If System.IO.File.Exists(sPath) Then

                Dim XML2Object As XmlSerializer = New XmlSerializer(GetType(t))
                Using reader2 As FileStream = New FileStream(sPath, FileMode.Open)
                    ' The loaded object goes through the Serobj setter, so whether it is kept
                    ' depends on the subclass.
                    Serobj = CType(XML2Object.Deserialize(reader2), t)
                End Using
            Else
                serr = "File does not exist"
            End If
        Catch ex As Exception
            serr = ex.Message
        End Try
    End Sub


    Public Shared Function deserialise(frm As Form, ByRef serr As String) As t
        If reg Is Nothing Then
            reg = New AmRegistry

        End If
        Try


            Dim sPath As String = Getpath(frm)

            If System.IO.File.Exists(sPath) Then

                Dim XML2Object As XmlSerializer = New XmlSerializer(GetType(t))
                Using reader2 As FileStream = New FileStream(sPath, FileMode.Open)
                    ' Returning from inside Using still closes the stream before the caller gets
                    ' the object.
                    Return CType(XML2Object.Deserialize(reader2), t)
                End Using
            Else
                serr = "File does not exist"
            End If
        Catch ex As Exception
            serr = ex.Message
        End Try
        ' Reached when the file is missing or reading failed; serr holds the reason in both cases.
        Return Nothing
    End Function

    Public MustOverride Property Serobj As t

End Class
End Namespace
