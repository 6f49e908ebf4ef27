Imports System.IO
Imports System.Net.Sockets
Imports CR.Bytes

''' <summary>
''' Sends SMS through the gateway's API over TCP: it logs in, sends each message with the
''' "gsm send sms" command and reads the gateway's UpdateSMS reply for it. The settings object is
''' the gateway setting (NeogateSetting); IPAddress, RemotePort, UserId, DecryptedPassword,
''' SMSPortNo and TimeoutMS are read from it.
''' </summary>
Public Class SimpleSMSClient

    Protected _ns As Object
    Private _client As TcpClient
    Private _reader As StreamReader
    Private _stream As NetworkStream
    Private _smsid As Integer

    Public Sub New(ns As Object)
        _ns = ns
    End Sub

    Public Overridable Property Logger As CR.Logging.ALogBase

    Protected Sub LogMe(msg As String)
        If Logger IsNot Nothing Then Logger.LogAlways(msg)
    End Sub

    ''' <summary>
    ''' Opens the connection and logs in; False when the gateway cannot be reached or refuses the
    ''' login.
    ''' </summary>
    Public Overridable Function Connect() As Boolean
        Close()
        Try
            _client = New TcpClient()
            _client.ReceiveTimeout = CInt(_ns.TimeoutMS)
            _client.SendTimeout = CInt(_ns.TimeoutMS)
            _client.Connect(CStr(_ns.IPAddress), CInt(_ns.RemotePort))
            _stream = _client.GetStream()
            _reader = New StreamReader(_stream, Text.Encoding.ASCII)
            WriteAction("Action: Login" & vbCrLf & "Username: " & CStr(_ns.UserId) & vbCrLf & "Secret: " & CStr(_ns.DecryptedPassword))
            Dim reply = ReadBlock(Function(b) b.Contains("Response:"))
            If reply IsNot Nothing AndAlso reply.Contains("Response: Success") Then Return True
            LogMe("sms gateway login refused " & reply)
        Catch ex As Exception
            LogMe("sms gateway connect failed " & ex.Message)
        End Try
        Close()
        Return False
    End Function

    Public Overridable Sub Close()
        If _client IsNot Nothing Then
            Try
                If _client.Connected Then WriteAction("Action: Logoff")
            Catch ex As Exception
            End Try
            _client.Close()
        End If
        _client = Nothing
        _stream = Nothing
        _reader = Nothing
    End Sub

    ''' <summary>
    ''' Sends msg to number and returns the gateway's reply for it (Status 1 means sent), or Nothing
    ''' when there was none.
    ''' </summary>
    Public Function SendMessage(number As String, msg As ByteAppender) As SMSCallbackClient.SMSReplyData
        If _stream Is Nothing AndAlso Not Connect() Then Return Nothing
        Try
            _smsid += 1
            Dim id = _smsid.ToString
            Dim content = msg.GetString.Replace("""", "\""").Replace(vbCrLf, "\n").Replace(vbLf, "\n").Replace(vbCr, "\n")
            WriteAction("Action: smscommand" & vbCrLf & "command: gsm send sms " & (CInt(_ns.SMSPortNo) + 1).ToString & " " & number & " """ & content & """ " & id)
            Dim reply = ReadBlock(Function(b) b.Contains("Event: UpdateSMS") AndAlso b.Contains("ID: " & id))
            If reply Is Nothing Then
                LogMe("no sms reply for " & number)
                Return Nothing
            End If
            Dim rd As New SMSCallbackClient.SMSReplyData(New ByteAppender(reply))
            LogMe("sms to " & number & " status " & rd.Status)
            Return rd
        Catch ex As Exception
            LogMe("sms send failed " & ex.Message)
            Close()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Connects, sends one message and closes. serr holds the reason when it was not sent.
    ''' </summary>
    Public Function OpenSendClose(number As String, msg As ByteAppender, ByRef serr As String) As SMSCallbackClient.SMSReplyData
        serr = ""
        If Not Connect() Then
            serr = "could not connect to the sms gateway"
            LogMe(serr)
            Return Nothing
        End If
        Try
            Dim rd = SendMessage(number, msg)
            If rd Is Nothing OrElse rd.Status <> "1" Then serr = "sms not sent"
            Return rd
        Finally
            Close()
        End Try
    End Function

    Private Sub WriteAction(action As String)
        Dim b = Text.Encoding.ASCII.GetBytes(action & vbCrLf & vbCrLf)
        _stream.Write(b, 0, b.Length)
    End Sub

    ''' <summary>
    ''' Reads blank-line separated blocks until one matches; Nothing when the connection ends.
    ''' </summary>
    Private Function ReadBlock(match As Func(Of String, Boolean)) As String
        Dim sb As New Text.StringBuilder
        Do
            Dim line = _reader.ReadLine()
            If line Is Nothing Then Return Nothing
            If line = "" Then
                Dim block = sb.ToString
                sb.Clear()
                If match(block) Then Return block
            Else
                sb.Append(line).Append(vbLf)
            End If
        Loop
    End Function
End Class
