' Wraps stored meter readings and ticket records in read-only views for display. Money counters
' held in cents are divided by 100, and machine, site and venue details come from a parent machine
' object, with empty-string fallbacks where it is absent. Readings sort by update time and can be
' grouped in a nested session holder that keeps them sorted, so its first and last readings give
' the session's span and identity. Session returns nothing until SetSessionHolder has been called.
' A subclass exposes three amounts as Double instead, and GGPresentation does the same for
' ticket-out/ticket-in records.
Imports ValraNia.DAL
Imports SQLLib
Imports LorbeZo
Imports CyroRo

Namespace MeterIxlero


    Public Class AMCPresentation
        Inherits ReportObjects.AMCWithColours
        Implements IComparable(Of AMCPresentation)

        ''' <summary>
        ''' Stays Nothing until SetSessionHolder assigns it; the Session property only hands this
        ''' back.
        ''' </summary>
        Private _SessionHolder As SessionHolder

        Public Sub SetSessionHolder(sh As SessionHolder)
            _SessionHolder = sh

        End Sub


        ''' <summary>
        ''' Compares UpdateTime alone, so two readings taken at the same instant compare equal
        ''' whatever else differs; for example, 10:00 against 10:05 gives -1. Sorting a list
        ''' therefore puts the oldest reading first.
        ''' </summary>
        Public Function CompareTo(other As AMCPresentation) As Integer Implements IComparable(Of AMCPresentation).CompareTo
            If Me.UpdateTime > other.UpdateTime Then Return 1
            If Me.UpdateTime = other.UpdateTime Then Return 0
            Return -1

        End Function

        Public ReadOnly Property IsLinked As Boolean
            Get
                ' Or does not short-circuit, so both IDs are read; a reading counts as linked if
                ' either match ID is non-zero.
                Return MatchedMeterData_ID <> 0 Or MatchedFundsOut_ID <> 0

            End Get
        End Property

        Public ReadOnly Property PK As Long
            Get
                Return Me.PrimaryKey
            End Get
        End Property


        Public ReadOnly Property Session As SessionHolder
            Get
                Return _SessionHolder

            End Get
        End Property

        Public ReadOnly Property MachineId As String
            Get
                ' The null-conditional returns Nothing, not an empty string, when there is no
                ' parent machine, unlike SiteName and Venueid below.
                Return EGM_Parent?.MachineID

            End Get
        End Property

        Public ReadOnly Property CashInDec As Decimal
            Get
                ' Dividing by 100 turns cents into currency units; for example, 12345 becomes
                ' 123.45. The other Dec properties follow the same rule.
                Return Cash_In / 100
            End Get
        End Property

        Public ReadOnly Property TicketsinDec As Decimal
            Get
                Return Tickets_In / 100
            End Get
        End Property

        Public ReadOnly Property DebitNonElectronicDec As Decimal
            Get
                Return Debit_Non_Electronic / 100
            End Get
        End Property

        Public ReadOnly Property DebitElectronicDec As Decimal
            Get
                Return ElectronicFundsIn / 100
            End Get
        End Property

        Public ReadOnly Property TotalFundsInDec As Decimal
            Get
                Return TotalFundsIn / 100
            End Get
        End Property

        Public ReadOnly Property TotalFundsOutDec As Decimal
            Get
                ' Funds out is the sum of cash credit, electronic credit and handpay/voucher; for
                ' example, 500 + 250 + 1000 cents gives 17.50.
                Return (Credit_Cash + Credit_Electronic + HandpayAndVoucher) / 100
            End Get
        End Property

        Public ReadOnly Property TicketFundsOutDec As Decimal
            Get
                Return TicketsOut / 100

            End Get
        End Property

        Public ReadOnly Property TicketFundsinDec As Decimal
            Get
                Return TicketedFundsIn / 100

            End Get
        End Property

        Public ReadOnly Property TurnoverDec As Decimal
            Get
                Return Turnover / 100
            End Get
        End Property

        Public ReadOnly Property GameAndSAPWonDec As Decimal
            Get
                Return GameAndSAPWon / 100
            End Get
        End Property

        Public ReadOnly Property CashableDec As Decimal
            Get
                Return Cashable / 100
            End Get
        End Property

        Public ReadOnly Property Credit_CashDec As Decimal
            Get
                Return Credit_Cash / 100
            End Get
        End Property

        Public ReadOnly Property Credit_ElectronicDec As Decimal
            Get
                Return Credit_Electronic / 100
            End Get
        End Property

        Public ReadOnly Property HandpayAndVoucherDec As Decimal
            Get
                Return HandpayAndVoucher / 100
            End Get
        End Property

        Public ReadOnly Property SiteName As String
            Get
                If EGM_Parent IsNot Nothing Then
                    Return EGM_Parent.SiteName
                End If
                Return ""
            End Get
        End Property

        Public ReadOnly Property Venueid As String
            Get
                If EGM_Parent IsNot Nothing Then
                    Return EGM_Parent.VenueId
                End If
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Holds the readings of one session, kept in UpdateTime order so that _lst(0) is the
        ''' earliest reading and Last is the latest.
        ''' </summary>
        Public Class SessionHolder
            Implements IComparable(Of SessionHolder)
            Implements IComparable
            Private _lst As New List(Of AMCPresentation)
            ''' <summary>
            ''' Seeding the list with one reading means _lst(0) exists for CompareTo and Session_ID
            ''' from the start.
            ''' </summary>
            Public Sub New(amc As AMCPresentation)
                _lst.Add(amc)

            End Sub
            Public Sub Addamc(amc As AMCPresentation)
                _lst.Add(amc)
                ' Re-sorting after every add keeps the earliest-first order that ToString,
                ' CompareTo and Session_ID rely on.
                _lst.Sort()
            End Sub

            Public Overrides Function ToString() As String
                If _lst.Count > 0 Then
                    ' Shows the span from the earliest to the latest reading, using the
                    ' AusShortTime formatting of each UpdateTime.
                    Return "From " & _lst(0).UpdateTime.AusShortTime & " to " & _lst.Last.UpdateTime.AusShortTime

                End If
                Return ""

            End Function

            ''' <summary>
            ''' Sessions sort by the time of their earliest reading.
            ''' </summary>
            Public Function CompareTo(other As SessionHolder) As Integer Implements IComparable(Of SessionHolder).CompareTo


                If _lst(0).UpdateTime > other._lst(0).UpdateTime Then Return 1
                If _lst(0).UpdateTime = other._lst(0).UpdateTime Then Return 0
                Return -1
            End Function

            Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
                ' DirectCast throws InvalidCastException if obj is not a SessionHolder.
                Dim other As SessionHolder = DirectCast(obj, SessionHolder)
                If _lst(0).UpdateTime > other._lst(0).UpdateTime Then Return 1
                If _lst(0).UpdateTime = other._lst(0).UpdateTime Then Return 0
                Return -1

            End Function

            ''' <summary>
            ''' Equality depends only on Session_ID, so two holders for the same session are equal
            ''' even when they hold different readings.
            ''' </summary>
            Public Overrides Function Equals(obj As Object) As Boolean
                Dim t As SessionHolder = TryCast(obj, SessionHolder)
                If t Is Nothing Then Return False
                Return Me.Session_ID = t.Session_ID
            End Function

            Public ReadOnly Property Session_ID As Long
                Get
                    ' The ID comes from the earliest reading; an empty list gives 0.
                    If _lst.Count > 0 Then Return _lst(0).Session_ID
                    Return 0
                End Get
            End Property

        End Class


        Public Class ClearIngTicketdata

            Public Class AMCClear
                Inherits ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder.AMC
            End Class
        End Class
    End Class


    Public Class AMCPresentationEX
        Inherits AMCPresentation


        ''' <summary>
        ''' Shadows the Decimal property of the same name in the base class with a Double one, so
        ''' callers typed as AMCPresentation still get the Decimal value.
        ''' </summary>
        Public ReadOnly Property DebitElectronicDec As Double
            Get
                Return ElectronicFundsIn / 100

            End Get
        End Property

        Public ReadOnly Property DebitNonElectronicDec As Double
            Get
                Return Debit_Non_Electronic / 100

            End Get
        End Property

        Public ReadOnly Property CashInDec As Double
            Get
                Return Cash_In / 100

            End Get
        End Property


    End Class


    Public Class GGPresentation
        Inherits DAL.OBJ.TempGlobalGaming



        Public ReadOnly Property MachineID_Out As String
            Get
                ' Returns an empty string rather than Nothing when no outgoing machine is
                ' attached.
                If egmOut IsNot Nothing Then Return egmOut.MachineID
                Return ""
            End Get
        End Property

        Public ReadOnly Property MachineID_IN As String
            Get
                If EGMIN IsNot Nothing Then Return EGMIN.MachineID
                Return ""
            End Get
        End Property

        Public ReadOnly Property TicketOutAmountDec As Double
            Get
                ' If(…, 0) treats a missing amount as zero before converting cents; for example,
                ' Nothing gives 0 and 2500 gives 25.
                Return If(TicketOutAmount, 0) / 100
            End Get
        End Property

        Public ReadOnly Property CRTPaidAmountDec As Double
            Get
                Return If(CrtPaidAmount, 0) / 100
            End Get
        End Property
    End Class

End Namespace
