''https://sendgrid.com/en-us/blog/adding-attachments-to-emails-using-csharp

Namespace CSVAttachments
''' <summary>
''' Builds CSV from the report maker's data and returns it either as an in-memory mail attachment or
''' as a file. Subclasses override GetCSVString to change the content.
''' </summary>
Public Class CSVAttachCreator
    Implements CR.Emails.EmailCreator.IAttachmentCreatorwithfilename

    Protected _rptmaker As IReportmaker
    Public Sub New(rmaker As IReportmaker)
        _rptmaker = rmaker
    End Sub

    Protected Overridable Function GetFilename() As String
        Return _rptmaker.getFileNameNoExtension & ".csv"
    End Function

    ''' <summary>
    ''' Passes the interface call on to the overridable GetFilename, so an override also changes the
    ''' attachment's file name.
    ''' </summary>
    Private Function GetFilename1() As String Implements CR.Emails.EmailCreator.IAttachmentCreatorwithfilename.GetFilename
        Return GetFilename()
    End Function


    ''This creates an attachment memory in bytes.  Better than creating all over again.
    Public ReadOnly Property Name() As String Implements CR.Emails.EmailCreator.IAttachmentCreator.Name
        Get
            Return _rptmaker.GetReportname
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing both when there is no data and when building fails, but only a failure sets
    ''' serr.
    ''' </summary>
    Public Function CreateAttachment(ByRef serr As String) As System.Net.Mail.Attachment Implements CR.Emails.EmailCreator.IAttachmentCreator.CreateAttachment

        Dim osite As System.Net.Mail.Attachment = Nothing

        Try

            Dim str As String = GetCSVString()
            If str = "" Then
                Return Nothing
            End If

            Dim logFileStream = New CR.Bytes.ByteAppender(str)

            Dim memstream = New System.IO.MemoryStream(logFileStream.Buff)
            memstream.Seek(0, System.IO.SeekOrigin.Begin)

            ' The stream is not closed here because the attachment reads it when the message is
            ' sent.
            osite = New System.Net.Mail.Attachment(memstream, GetFilename, "application/csv")


        Catch ex As Exception
            serr = "create csv " & ex.Message
        End Try
        Return osite

    End Function

    Protected Overridable Function GetCSVDatastring(lst As IList) As String
        Return CR.CSV.CSVBuilder.GetDatastring(lst)
    End Function

    Public Overridable Function GetCSVcolumns(lst As IList) As String
        Return CR.CSV.CSVBuilder.GetColumns(lst)
    End Function


    Public Overridable Function GetCSVString() As String
        ' Only an IList data source is exported. Anything else gives an empty string, which both
        ' callers treat as no data.
        Dim olst As IList = TryCast(_rptmaker.ReportInfo.Datasource1, IList)
        If olst Is Nothing Then
            Return ""
        End If

        Return GetCSVcolumns(olst) & GetCSVDatastring(olst)

    End Function


    ''' <summary>
    ''' serr ends as No CSV data for empty output, as the exception text on failure, or as empty on
    ''' success.
    ''' </summary>
    Public Overridable Sub CreatFile(sfileName As String, ByRef serr As String)
        Try
            Dim filename = sfileName

            ''Create the CSV as a string then encode into bytes
            Dim str As String = GetCSVString()
            If str = "" Then
                serr = "No CSV data"
                Return
            End If

            If System.IO.File.Exists(filename) Then
                System.IO.File.Delete(filename)
            End If
            ' Any old file was deleted above, so opening in append mode still starts an empty
            ' file.
            Dim txtWriter As New System.IO.StreamWriter(filename, True)
            txtWriter.Flush()
            txtWriter.Write(str)
            txtWriter.Close()
            serr = ""
        Catch ex As Exception
            serr = ex.Message
        End Try


    End Sub


End Class
End Namespace
