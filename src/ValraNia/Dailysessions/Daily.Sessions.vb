Namespace Dailysessions
''' <summary>
''' Wraps one recorded meter snapshot with decimal money views and machine details, and orders
''' snapshots by UpdateTime, earliest first.
''' </summary>
Public Class WgDataPresentation
    Inherits DAL.OBJ.WatchGroupDataDirect
    Implements IComparable(Of WgDataPresentation)


#Region "properties"
    Public ReadOnly Property IsLinked As Boolean
        Get
            ' True when either link field is non-zero; both sides are always evaluated because Or
            ' does not short-circuit.
            Return PreviousWGD_ID <> 0 Or MatchedFundInWGD_ID <> 0
        End Get
    End Property

    Private _SessionHolder As SessionHolder
    Public ReadOnly Property Session As SessionHolder
        Get
            Return _SessionHolder
        End Get
    End Property
    ''' <summary>
    ''' Several snapshots can point at the same SessionHolder, so a holder built once can be shared
    ''' across a whole session.
    ''' </summary>
    Public Sub SetSessionHolder(sh As SessionHolder)
        _SessionHolder = sh
    End Sub

    ''' <summary>
    ''' Reports the base data type rather than this derived type.
    ''' </summary>
    Public Overrides ReadOnly Property GetTypeLookup As Type
        Get
            Return GetType(DAL.OBJ.WatchGroupDataDirect)
        End Get
    End Property

    ''' <summary>
    ''' Gives Nothing when there is no parent, whereas SiteName and Venueid fall back to an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property GMID As String
        Get
            Return IEgm_Parent?.GMID
        End Get
    End Property
    Public ReadOnly Property MachineId As String
        Get
            Return IEgm_Parent?.MachineId
        End Get
    End Property
    Public ReadOnly Property TotalFundsInDec As Decimal
        Get
            ' Sums the cash-in and ticketed-in decimal amounts, then converts the total to
            ' Decimal.
            Return CDec(Cash_InDec + TicketedFundsInDec)
        End Get
    End Property

    Public ReadOnly Property TotalFundsOutDec As Decimal
        Get
            Return CDec(Funds_OutDec)
        End Get
    End Property
    Public ReadOnly Property TicketFundsOutDec As Decimal
        Get
            ' Dividing by 100.0 goes through Double before CDec, so 1250 becomes 12.5.
            Return CDec(TicketsOut / 100.0)
        End Get
    End Property
    Public ReadOnly Property TicketFundsinDec As Decimal
        Get
            ' VB's / also yields a Double here, so 1250 gives 12.5, the same as TicketFundsOutDec.
            Return CDec(TicketedFundsIn / 100)
        End Get
    End Property

    Public ReadOnly Property SiteName As String
        Get
            Return If(IEgm_Parent Is Nothing, "", IEgm_Parent.SiteName)
        End Get
    End Property

    Public ReadOnly Property Venueid As String
        Get
            Return If(IEgm_Parent Is Nothing, "", IEgm_Parent.VenueId)
        End Get
    End Property

#End Region

    Public Shared Function GetFromLongSessionId(longsessionid As Long) As List(Of WgDataPresentation)
        Return DAL.Serv.WGDSv.Inst.GetByLongSessionId(Of WgDataPresentation)(longsessionid)
    End Function

    Public Shared Function GetFromSessionId(sessionid As Long) As List(Of WgDataPresentation)
        Return DAL.Serv.WGDSv.Inst.ZGetBySessionOf(Of WgDataPresentation)(sessionid)
    End Function

    Public Function CompareTo(other As WgDataPresentation) As Integer Implements System.IComparable(Of WgDataPresentation).CompareTo
        ' Addwgd relies on this ascending UpdateTime order when it sorts; equal times compare as
        ' 0.
        Return If(UpdateTime > other.UpdateTime, 1, If(UpdateTime = other.UpdateTime, 0, -1))
    End Function

    Public Class SessionHolder
        Implements IComparable(Of SessionHolder)
        Implements IComparable

        ''' <summary>
        ''' Starts with one snapshot from the constructor and only grows, so index 0 always exists.
        ''' </summary>
        Private _lst As New List(Of WgDataPresentation)

        Public Sub New(wgd As WgDataPresentation)
            _lst.Add(wgd)
        End Sub

        Public Sub Addwgd(wgd As WgDataPresentation)
            _lst.Add(wgd)
            ' Re-sorting on every add keeps index 0 the earliest snapshot and Last the latest,
            ' which ToString and CompareTo rely on.
            _lst.Sort()
        End Sub

        Public Overrides Function ToString() As String
            If _lst.Count > 0 Then
                Return "From " & _lst(0).UpdateTime.AusShortTime & " to " & _lst.Last.UpdateTime.AusShortTime
            Else
                Return ""
            End If
        End Function

        Public Function CompareTo(other As SessionHolder) As Integer Implements System.IComparable(Of SessionHolder).CompareTo
            ' Holders are ordered by their earliest snapshot's UpdateTime.
            Return If(_lst(0).UpdateTime > other._lst(0).UpdateTime, 1, If(_lst(0).UpdateTime = other._lst(0).UpdateTime, 0, -1))
        End Function

        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' The implicit conversion expects obj to be a SessionHolder.
            Dim other As SessionHolder = obj
            Return If(_lst(0).UpdateTime > other._lst(0).UpdateTime, 1, If(_lst(0).UpdateTime = other._lst(0).UpdateTime, 0, -1))

        End Function


        Public Overrides Function Equals(obj As Object) As Boolean
            Dim sh As SessionHolder = TryCast(obj, SessionHolder)
            If sh Is Nothing Then Return False
            ' Holders count as equal when their first snapshots share a Session_ID, even if their
            ' snapshot lists differ.
            Return Session_ID = sh.Session_ID

        End Function

        Public ReadOnly Property Session_ID As Long

            Get
                Return If(_lst.Count > 0, _lst(0).Session_ID, 0)
            End Get
        End Property


    End Class

End Class
End Namespace
