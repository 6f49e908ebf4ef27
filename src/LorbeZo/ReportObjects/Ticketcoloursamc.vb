' Groups report rows that are linked by ticket matching and gives each group a colour so matching
' tickets in and tickets out share a background. AddBackColourstoTickets builds the groups in
' passes: rows with a funds-out match create or join a group keyed by that id; the row whose key
' equals that id joins as a ticket out; remaining rows with a meter-data match are attached to the
' group whose parent they point to, or to a new group created for that parent. Finally each group
' takes the next value of a shared counter as its colour index, and GetBackgroundColour turns that
' index into a colour. The shared counter is reset at the start of each grouping run, so indices
' are numbered from zero per run.
Imports LorbeZo.ReportObjects

Namespace ReportObjects
Public Class Ticketcoloursamc

    ''' <summary>
    ''' The row that created this group; other rows compare their MatchedMeterData_ID to its
    ''' PrimaryKey.
    ''' </summary>
    Private _TicketInparent As AMCWithColours

    ''' <summary>
    ''' Later rows that carry the same MatchedFundsOut_ID as the parent.
    ''' </summary>
    Private _SamePreviousId As New List(Of AMCWithColours)

    ''' <summary>
    ''' Ticket-out rows keyed by PrimaryKey; adding the same key twice to one group throws.
    ''' </summary>
    Private _dictTicketsout As New Dictionary(Of Long, AMCWithColours)
    Public Sub New(parent As AMCWithColours)
        _TicketInparent = parent

    End Sub

    ''' <summary>
    ''' This group's colour index, zero until IncrementColourIndex runs.
    ''' </summary>
    Private mycolourindex As Integer = 0
    Private Shared _colourindex As Integer = 0
    Public Function GetBackgroundColour(columnname As String, wgd As AMCWithColours) As System.Drawing.Color

        ' A ticket-in cell whose group has no ticket out gets the unmatched colour; every other
        ' cell cycles through the Colours array, e.g. index 7 with 5 colours gives entry 2.
        If columnname = "TicketedFundsInDec" Then
            If _dictTicketsout.Count > 0 Then
                Return WGD.Colours(mycolourindex Mod WGD.Colours.Length)
            Else
                Return WGD.Unmatchedcolour
            End If
        End If

        Return WGD.Colours(mycolourindex Mod WGD.Colours.Length)
    End Function

    Public Sub AddSamePreviousId(wgd As AMCWithColours)
        _SamePreviousId.Add(wgd)
        ' Repoints the row at this group, replacing any group it was given before.
        wgd._tcin = Me
    End Sub

    Public Sub AddTicketsOut(wgd As AMCWithColours)
        _dictTicketsout.Add(wgd.PrimaryKey, wgd)
        wgd._tcout = Me
    End Sub

    Public Sub IncrementColourIndex()
        ' Takes the current shared count and advances it, so groups numbered in call order get 0,
        ' 1, 2 and so on.
        mycolourindex = _colourindex
        _colourindex = _colourindex + 1
    End Sub
    Public Function ParentwgIsmatchedfundsinid(wgd As AMCWithColours) As Boolean
        Return _TicketInparent.PrimaryKey = wgd.MatchedMeterData_ID
    End Function


    ''' <summary>
    ''' Worked case: row A (key 10) and row B (key 11) both have MatchedFundsOut_ID 5, and row C has
    ''' key 5. Pass one makes group G for A under key 5 and adds B to it; pass two adds C to G as a
    ''' ticket out; G then gets colour index 0.
    ''' </summary>
    Public Shared Sub AddBackColourstoTickets(wgdlist As List(Of AMCWithColours))

        _colourindex = 0
        Dim dictticketin As New Dictionary(Of Integer, Ticketcoloursamc)

        For Each wgd In wgdlist
            If (wgd.MatchedFundsOut_ID <> 0) Then
                wgd._tcin = New Ticketcoloursamc(wgd)
                If Not dictticketin.ContainsKey(wgd.MatchedFundsOut_ID) Then
                    ' Only the first row per MatchedFundsOut_ID owns the group; the group made for
                    ' a later row is replaced by AddSamePreviousId.
                    dictticketin.Add(wgd.MatchedFundsOut_ID, wgd._tcin)
                Else
                    dictticketin(wgd.MatchedFundsOut_ID).AddSamePreviousId(wgd)
                End If


            End If
        Next

        Dim TicketsoutinWithPrev As New List(Of AMCWithColours)

        For Each wgd In wgdlist
            ' A row whose key is a registered funds-out id is itself the ticket out of that group.
            If dictticketin.ContainsKey(wgd.PrimaryKey) Then
                dictticketin(wgd.PrimaryKey).AddTicketsOut(wgd)
            ElseIf (wgd.MatchedMeterData_ID <> 0) Then
                TicketsoutinWithPrev.Add(wgd)

            End If
        Next
        Dim TicketsoutParentNotFound As New List(Of AMCWithColours)
        Dim found As Boolean = False
        For Each wgdout In TicketsoutinWithPrev 'Find the parent of a ticketout
            found = False
            ' The first group whose parent key matches the row's MatchedMeterData_ID takes it.
            For Each t In dictticketin.Values
                If t.ParentwgIsmatchedfundsinid(wgdout) Then
                    t.AddTicketsOut(wgdout)
                    found = True
                    Exit For
                End If
            Next
            If (Not found) Then
                TicketsoutParentNotFound.Add(wgdout)

            End If
        Next

        Dim moretickets As New List(Of Ticketcoloursamc)
        For Each wgdout In TicketsoutParentNotFound 'Find the parent of a ticketout

            ' Searches every row for the parent by key and creates a group for it if none exists;
            ' moretickets records these groups so they also get colour indices.
            For Each wgd In wgdlist
                If wgd.PrimaryKey = wgdout.MatchedMeterData_ID Then
                    If wgd._tcin Is Nothing Then
                        wgd._tcin = New Ticketcoloursamc(wgd)
                        moretickets.Add(wgd._tcin)
                    End If
                    wgd._tcin.AddTicketsOut(wgdout)
                End If
            Next
        Next

        ' Groups from the dictionary are numbered first, in its enumeration order, then the groups
        ' created in the last pass.
        For Each c In dictticketin.Values
            c.IncrementColourIndex()
        Next
        For Each c In moretickets
            c.IncrementColourIndex()
        Next


    End Sub

    Private Class wgdI
        Inherits WGD
        ''' <summary>
        ''' Debug text showing a row's key and its ticket link fields.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return PrimaryKey & " tickets out " & TicketsOut & " tickets in " & TicketedFundsIn & " PreviousWGD_ID " & PreviousWGD_ID & " MatchedFundInWGD_ID " & MatchedFundInWGD_ID
        End Function
    End Class
    ''' <summary>
    ''' Builds four rows: keys 2 and 3 each have 100 tickets out and MatchedFundInWGD_ID 4, and key
    ''' 4 has 200 ticketed in with PreviousWGD_ID 2. It runs the colouring and then reads
    ''' TicketedFundsInDec and TicketsOutDec through each row's indexer.
    ''' </summary>
    Public Shared Sub Createtestdata()

        Dim wgds As New List(Of WGD)
        Dim wg As New wgdI
        wg.PrimaryKey = 1
        wg.Cash_In = 500
        wgds.Add(wg)
        wg = New wgdI
        wg.PrimaryKey = 2
        wg.TicketsOut = 100
        wg.MatchedFundInWGD_ID = 4
        wgds.Add(wg)
        wg = New wgdI
        wg.PrimaryKey = 3
        wg.TicketsOut = 100
        wg.MatchedFundInWGD_ID = 4
        wgds.Add(wg)
        wg = New wgdI
        wg.PrimaryKey = 4
        wg.TicketedFundsIn = 200
        wg.PreviousWGD_ID = 2
        wgds.Add(wg)

        WGD.Ticketcolours.AddBackColourstoTickets(wgds)

        For Each wgQ In wgds
            wg = wgQ
            Dim ticketedInValue = wg(WGD.EProp.TicketedFundsInDec)
            Dim ticketsOutValue = wg(WGD.EProp.TicketsOutDec)
        Next


    End Sub
    Public Overrides Function ToString() As String
        ' Shows the parent row's text.
        Return _TicketInparent.ToString

    End Function
    ''' <summary>
    ''' Same passes as the non-generic overload for lists of a derived row type; List(Of T) is
    ''' invariant, so such a list cannot be passed as List(Of AMCWithColours).
    ''' </summary>
    Public Shared Sub AddBackColourstoTickets(Of t As AMCWithColours)(wgdlist As List(Of t))

        _colourindex = 0
        Dim dictticketin As New Dictionary(Of Integer, Ticketcoloursamc)

        For Each wgd In wgdlist
            If (wgd.MatchedFundsOut_ID <> 0) Then
                wgd._tcin = New Ticketcoloursamc(wgd)
                If Not dictticketin.ContainsKey(wgd.MatchedFundsOut_ID) Then
                    dictticketin.Add(wgd.MatchedFundsOut_ID, wgd._tcin)
                Else
                    dictticketin(wgd.MatchedFundsOut_ID).AddSamePreviousId(wgd)
                End If


            End If
        Next

        Dim TicketsoutinWithPrev As New List(Of AMCWithColours)

        For Each wgd In wgdlist
            If dictticketin.ContainsKey(wgd.PrimaryKey) Then
                dictticketin(wgd.PrimaryKey).AddTicketsOut(wgd)
            ElseIf (wgd.MatchedMeterData_ID <> 0) Then
                TicketsoutinWithPrev.Add(wgd)

            End If
        Next
        Dim TicketsoutParentNotFound As New List(Of t)
        Dim found As Boolean = False
        For Each wgdout In TicketsoutinWithPrev 'Find the parent of a ticketout
            found = False
            For Each tc In dictticketin.Values
                If tc.ParentwgIsmatchedfundsinid(wgdout) Then
                    tc.AddTicketsOut(wgdout)
                    found = True
                    Exit For
                End If
            Next
            If (Not found) Then
                TicketsoutParentNotFound.Add(wgdout)

            End If
        Next

        Dim moretickets As New List(Of Ticketcoloursamc)
        For Each wgdout In TicketsoutParentNotFound 'Find the parent of a ticketout

            For Each wgd In wgdlist
                If wgd.PrimaryKey = wgdout.MatchedMeterData_ID Then
                    If wgd._tcin Is Nothing Then
                        wgd._tcin = New Ticketcoloursamc(wgd)
                        moretickets.Add(wgd._tcin)
                    End If
                    wgd._tcin.AddTicketsOut(wgdout)
                End If
            Next
        Next

        For Each c In dictticketin.Values
            c.IncrementColourIndex()
        Next
        For Each c In moretickets
            c.IncrementColourIndex()
        Next


    End Sub
End Class
End Namespace
