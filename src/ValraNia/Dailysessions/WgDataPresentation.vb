' Wraps watch-group data rows for display and groups them into sessions. Each WgDataPresentation
' adds derived totals, ticket amounts in decimal form and parent machine details to the inherited
' data, and orders by UpdateTime. A nested SessionHolder gathers the rows of one session in time
' order, so its first row gives the session's start and id and its last row gives the end. Rows
' are loaded through WGDSv.Inst, and the caller links each row to its holder with
' SetSessionHolder.
Option Explicit On


Imports System.Collections.Generic
Imports DAL
Imports DAL.BASE
Imports DAL.OBJ
Imports DAL.Serv


Namespace Dailysessions
    Public Class WgDataPresentation
        Inherits DAL.OBJ.WatchGroupDataDirect

        Implements IComparable(Of WgDataPresentation)


        ''' <summary>
        ''' Equality is by Session_ID, but ordering is by the first row's UpdateTime, so two holders
        ''' can compare as 0 without being equal.
        ''' </summary>
        Public class SessionHolder
            Implements IComparable(Of SessionHolder)

            Implements IComparable

            ''' <summary>
            ''' Never empty through the shown members, because the constructor adds one row;
            ''' CompareTo and Session_ID read index 0.
            ''' </summary>
            Private _lst As List(Of WgDataPresentation) = New List(Of WgDataPresentation)
            Sub New(ByVal wgd As WgDataPresentation)
                _lst.Add(wgd)
            End Sub

            Public Sub Addwgd(ByVal wgd As WgDataPresentation)
                _lst.Add(wgd)
                ' Re-sorting after each add keeps index 0 as the earliest row and Last as the
                ' latest, which ToString and CompareTo depend on.
                _lst.Sort()
            End Sub

            Public overrides Function ToString() As String
                If _lst.Count > 0 Then
                Return "From " + _lst(0).UpdateTime.AusShortTime + " to " + _lst.Last.UpdateTime.AusShortTime
                Else
                Return ""
                End If
            End Function

            Public ReadOnly Property Session_ID As Long
                Get
                    If _lst.Count > 0 Then Return _lst(0).Session_ID
                    ' Nothing converts to 0 for a Long, so an empty holder reports session 0.
                    Return Nothing
                End Get
            End Property

            Public Function CompareTo(other As SessionHolder) As Integer Implements IComparable(Of SessionHolder).CompareTo
                If (Me._lst(0).UpdateTime > other._lst(0).UpdateTime) Then Return 1 Else If (Me._lst(0).UpdateTime = other._lst(0).UpdateTime)Then Return 0 Else Return -1                
            End Function

            Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
                Dim other As SessionHolder = obj
                If (Me._lst(0).UpdateTime > other._lst(0).UpdateTime) Then Return 1 Else If (Me._lst(0).UpdateTime = other._lst(0).UpdateTime)Then Return 0 Else Return -1                
            End Function

            Public overrides Function Equals(obj As Object) As Boolean
                dim y as SessionHolder
                y = TryCast(obj, SessionHolder)
                return y isnot nothing andalso Me.Session_ID = y.Session_ID
            End Function

        End Class

        ''' <summary>
        ''' True when either link id is non-zero; both are evaluated because Or does not
        ''' short-circuit.
        ''' </summary>
        Public ReadOnly Property IsLinked As Boolean
            Get
                Return (Me.PreviousWGD_ID <> 0) Or (Me.MatchedFundInWGD_ID <> 0)
            End Get
        End Property


        Private _SessionHolder As SessionHolder
        Public ReadOnly Property Session As SessionHolder
            Get
                Return _SessionHolder
            End Get
        End Property
        Public Sub SetSessionHolder(ByVal sh As SessionHolder)
            _SessionHolder = sh
        End Sub

        Public overrides ReadOnly Property GetTypeLookup As Type
            Get
                ' Reports the base type rather than this subclass, so lookups keyed on this
                ' property treat a presentation row as a plain WatchGroupDataDirect.
                Return GetType(DAL.OBJ.WatchGroupDataDirect)
            End Get
        End Property

        Public ReadOnly Property GMID As String
            Get
                ' Returns Nothing when there is no parent machine, whereas SiteName and Venueid
                ' return an empty string.
                Return Me.IEgm_Parent?.GMID
            End Get
        End Property


        Public ReadOnly Property MachineId As String
            Get
                Return Me.IEgm_Parent?.MachineId
            End Get
        End Property
        Public ReadOnly Property TotalFundsInDec As Decimal
            Get
                Return Cash_InDec + TicketedFundsInDec
            End Get
        End Property

        Public ReadOnly Property TotalFundsOutDec As Decimal
            Get
                Return Funds_OutDec
            End Get
        End Property

        Public ReadOnly Property TicketFundsOutDec As Decimal
            Get
                ' Scales the stored count down by 100, for example 1250 becomes 12.5.
                Return TicketsOut / 100
            End Get
        End Property

        Public ReadOnly Property TicketFundsinDec As Decimal
            Get
                Return TicketedFundsIn / 100
            End Get
        End Property
        Public ReadOnly Property SiteName As String
            Get
                Return If (IEgm_Parent IsNot Nothing, IEgm_Parent.SiteName, "")
            End Get
        End Property
        Public ReadOnly Property Venueid As String
            Get
                Return If (IEgm_Parent IsNot Nothing, IEgm_Parent.VenueId, "")
            End Get
        End Property

        Public Shared Function GetFromLongSessionId(ByVal longsessionid As Long) As List(Of WgDataPresentation)
            ' The type argument makes the service return rows built as WgDataPresentation instead
            ' of the base type.
            Return WGDSv.Inst.GetByLongSessionId(Of WgDataPresentation)(longsessionid)
        End Function

        Public Shared Function GetFromSessionId(ByVal sessionid As Long) As List(Of WgDataPresentation)
            Return WGDSv.Inst.ZGetBySessionOf(Of WgDataPresentation)(sessionid)
        End Function

        Public Function CompareTo(other As WgDataPresentation) As Integer Implements IComparable(Of WgDataPresentation).CompareTo
            ' Sorts in ascending UpdateTime order, so earlier rows come first.
            If (Me.UpdateTime > other.UpdateTime) Then Return 1 Else If (Me.UpdateTime = other.UpdateTime)Then Return 0 Else Return -1
        End Function
    End Class
End Namespace
