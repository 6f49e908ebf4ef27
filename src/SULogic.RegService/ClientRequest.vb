Imports CR.Bytes
Public Class ClientRequest
    Inherits ByteAppender


    Public Enum RequestTypes As Integer
        RegistrationStatus = &H4
    End Enum
    Public Const ETX As Byte = &H3

    ''' <summary>
    ''' Builds the message in order: a type byte of 4, the site name, a "|" separator, the
    ''' application group, then a closing byte.
    ''' </summary>
    Public Sub New(siteName As String, ApplicationGroup As String)
        Dim aa As Byte
        aa = CByte(RequestTypes.RegistrationStatus)
        MyBase.Append(aa)
        MyBase.Append(siteName)
        MyBase.Append("|")
        MyBase.Append(ApplicationGroup)

        ' This closing byte has the same value as ETX.
        MyBase.Append(CByte(&H3))
    End Sub

End Class
