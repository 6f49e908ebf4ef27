Namespace OBJ
    ''' <summary>
    ''' Plain in-memory counterpart of OutputMessage, not tied to a table, with an extra Headers
    ''' field.
    ''' </summary>
    Public Class OutputMessage2

        Public Property ExMessage As String

        Public Property SourceName As String

        Public Property UniqueId As Long

        ''' <summary>
        ''' Stamped with local time when the object is created.
        ''' </summary>
        Public Overridable Property DateOutput As Date = Now
        Public Overridable Property NotificationID As Integer
        Public Overridable Property AlertName As String
        Public Overridable Property OutputString As String
        Public Overridable Property OutPutResult As Long
        Public Overridable Property OutputResultInfo As String

        Public Overridable Property AMConnection_ID As Integer
        ''' <summary>
        ''' Starts as an empty string, not Nothing.
        ''' </summary>
        Public Headers As String = ""

    End Class
End Namespace
