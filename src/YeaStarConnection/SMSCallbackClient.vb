' Parses line-based "Name: Value" text held in a ByteAppender into read-only, typed views of two
' kinds of SMS-related messages. SMSBase does all the parsing in its constructor. It splits the
' buffer into lines, turns each line into a NameValue and stores it in a dictionary that the
' subclasses share. SMSReplyData and AwaitSMSData only add lookups on that dictionary. Every
' string property returns an empty string when its field is absent. The numeric properties return
' -1 instead.
Imports CR.Bytes
Imports CR.Socket

Public Class SMSCallbackClient



    Public Class SMSBase

        ''' <summary>
        ''' Keys are the trimmed field names. The default comparer is case-sensitive, so a line
        ''' named "event" would not answer the Event property.
        ''' </summary>
        Protected _dict As Dictionary(Of String, NameValue)

        Public Sub New(bb As ByteAppender)
            _dict = New Dictionary(Of String, NameValue)
            Dim lst = bb.SplitByLineFeed()
            Dim nv As NameValue
            For Each line In lst
                nv = New NameValue(line.GetString)
                ' Only the first line with a given name is kept; later duplicates are skipped
                ' instead of making Add throw.
                If Not _dict.ContainsKey(nv.Name) Then
                    _dict.Add(nv.Name, nv)
                End If
            Next
        End Sub

        Protected Class NameValue
            Private _sarr As String()
            Public ReadOnly Property Name As String
                Get
                    Return Trim(_sarr(0))
                End Get
            End Property

            Public ReadOnly Property Value As String
                Get
                    ' A line with no colon splits into a single element, so it has a name but an
                    ' empty Value.
                    If _sarr.Length > 1 Then
                        Return Trim(_sarr(1))
                    Else
                        Return ""
                    End If
                End Get
            End Property

            Public Sub New(str As String)
                ' The limit of 2 splits only at the first colon, so "Content: a:b" gives the name
                ' "Content" and the value "a:b".
                _sarr = str.Split(New Char() {":"c}, 2)
            End Sub

        End Class


        Public ReadOnly Property [Event] As String
            Get
                If _dict.ContainsKey("Event") Then
                    Return _dict("Event").Value
                Else
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property Privilege As String
            Get
                If _dict.ContainsKey("Privilege") Then
                    Return _dict("Privilege").Value
                Else
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property ID As String
            Get
                If _dict.ContainsKey("ID") Then
                    Return _dict("ID").Value
                Else
                    Return ""
                End If
            End Get
        End Property
    End Class

    Public Class SMSReplyData
        Inherits SMSBase

        Public Sub New(bb As ByteAppender)
            MyBase.New(bb)
        End Sub

        Public ReadOnly Property Smsc As String
            Get
                If _dict.ContainsKey("Smsc") Then
                    Return _dict("Smsc").Value
                Else
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property Status As String
            Get
                If _dict.ContainsKey("Status") Then
                    Return _dict("Status").Value
                Else
                    Return ""
                End If
            End Get
        End Property
    End Class

    Public Class AwaitSMSData
        Inherits SMSBase

        Public Sub New(bb As ByteAppender)
            MyBase.New(bb)
        End Sub

        Public ReadOnly Property GsmPort As String
            Get
                If _dict.ContainsKey("GsmPort") Then
                    Return _dict("GsmPort").Value
                Else
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property Sender As String
            Get
                If _dict.ContainsKey("Sender") Then
                    Return _dict("Sender").Value
                Else
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property Content As String
            Get
                If _dict.ContainsKey("Content") Then
                    Return _dict("Content").Value
                Else
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                ' IsNumeric screens the text before CInt converts it, so "Index: 3" gives 3 while
                ' "Index: x" or a missing line gives -1.
                If _dict.ContainsKey("Index") AndAlso IsNumeric(_dict("Index").Value) Then
                    Return CInt(_dict("Index").Value)
                Else
                    Return -1
                End If
            End Get
        End Property

        Public ReadOnly Property Total As Integer
            Get
                ' Total follows the same rule as Index, so -1 means missing or not numeric rather
                ' than a real count.
                If _dict.ContainsKey("Total") AndAlso IsNumeric(_dict("Total").Value) Then
                    Return CInt(_dict("Total").Value)
                Else
                    Return -1
                End If
            End Get
        End Property
    End Class

End Class
