' Wraps meter data records for display, adding counters scaled down by 100, site and machine
' values read through EGM_Parent, and ordering by UpdateTime. A SessionHolder groups records in a
' list that it re-sorts by UpdateTime through AMCPresentation.CompareTo. The holder takes its
' ordering, equality and display text from the first and last entries of that list. A record is
' given its holder only through SetSessionHolder. AMCPresentationEX hides three of the scaled
' properties with Double versions.
Imports DAL.OBJ

Namespace MeterIxlero
  Public Class AMCPresentation
    Inherits AACurrentMeterData
    Implements IComparable(Of AMCPresentation)

    Private _SessionHolder As SessionHolder

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub SetSessionHolder(sh As SessionHolder)
      _SessionHolder = sh
    End Sub

    ''' <summary>
    ''' Orders by UpdateTime alone, so two records with equal times compare as 0. List.Sort in
    ''' Addamc relies on this ordering.
    ''' </summary>
    Public Function CompareTo(other As AMCPresentation) As Integer Implements IComparable(Of AMCPresentation).CompareTo
      If Me.UpdateTime > other.UpdateTime Then
        Return 1
      ElseIf Me.UpdateTime = other.UpdateTime Then
        Return 0
      Else
        Return -1
      End If
    End Function

    Public ReadOnly Property IsLinked() As Boolean
      Get
        ' True when either matched ID is nonzero, e.g. MatchedMeterData_ID 0 and
        ' MatchedFundsOut_ID 7 gives True.
        Return Me.MatchedMeterData_ID <> 0 Or Me.MatchedFundsOut_ID <> 0
      End Get
    End Property

    Public ReadOnly Property PK() As Long
      Get
        Return CLng(Me.PrimaryKey)
      End Get
    End Property

    Public ReadOnly Property Session() As SessionHolder
      Get
        Return _SessionHolder
      End Get
    End Property

    Public ReadOnly Property MachineId As String
      Get

        ' With no parent this yields Nothing, whereas SiteName and Venueid fall back to an empty
        ' string.
        Return Me.EGM_Parent?.MachineID
      End Get
    End Property

    Public ReadOnly Property CashInDec As Decimal
      Get
        ' Each ...Dec property divides the raw counter by 100 and converts the result to Decimal,
        ' e.g. Cash_In 12345 gives 123.45.
        Return CDec(Me.Cash_In / 100)
      End Get
    End Property

    Public ReadOnly Property TicketsinDec As Decimal
      Get
        Return CDec(Me.Tickets_In / 100)
      End Get
    End Property


    Public ReadOnly Property DebitNonElectronicDec As Decimal
      Get
        Return CDec(Me.Debit_Non_Electronic / 100)
      End Get
    End Property

    Public ReadOnly Property DebitElectronicDec As Decimal
      Get
        Return CDec(Me.Debit_Electronic / 100)
      End Get
    End Property

    Public ReadOnly Property TotalFundsInDec As Decimal
      Get
        Return CDec(Me.TotalFundsIn / 100)
      End Get
    End Property

    Public ReadOnly Property TotalFundsOutDec As Decimal
      Get
        ' Sums the three payout counters before scaling, e.g. 1000 + 250 + 50 = 1300 gives 13.
        Return CDec((Me.Credit_Cash + Me.Credit_Electronic + Me.HandpayAndVoucher) / 100)
      End Get
    End Property

    Public ReadOnly Property TicketFundsOutDec As Decimal
      Get
        Return CDec(Me.TicketsOut / 100)
      End Get
    End Property

    Public ReadOnly Property TicketFundsinDec As Decimal
      Get
        Return CDec(Me.TicketedFundsIn / 100)
      End Get
    End Property

    Public ReadOnly Property TurnoverDec As Decimal
      Get
        Return CDec(Me.Turnover / 100)
      End Get
    End Property

    Public ReadOnly Property GameAndSAPWonDec As Decimal
      Get
        Return CDec(Me.GameAndSAPWon / 100)
      End Get
    End Property

    Public ReadOnly Property CashableDec As Decimal
      Get
        Return CDec(Me.Cashable / 100)
      End Get
    End Property
    Public ReadOnly Property Credit_CashDec As Decimal
      Get
        Return CDec(Me.Credit_Cash / 100)
      End Get
    End Property
    Public ReadOnly Property Credit_ElectronicDec As Decimal
      Get
        Return CDec(Me.Credit_Electronic / 100)
      End Get
    End Property

    Public ReadOnly Property HandpayAndVoucherDec As Decimal
      Get
        Return CDec(Me.HandpayAndVoucher / 100)
      End Get
    End Property
    Public ReadOnly Property SiteName As String
      Get

        Return If(Me.EGM_Parent Is Nothing, "", Me.EGM_Parent.SiteName)
      End Get
    End Property

    Public ReadOnly Property Venueid As String
      Get

        Return If(Me.EGM_Parent Is Nothing, "", Me.EGM_Parent.VenueId)
      End Get
    End Property

    Public Class SessionHolder
      Implements IComparable(Of SessionHolder)
      Implements IComparable

      ''' <summary>
      ''' Never empty, because the constructor seeds it with one record and nothing here removes
      ''' entries. CompareTo reads _lst(0) without checking and depends on this.
      ''' </summary>
      Private _lst As List(Of AMCPresentation)

      Public Sub New(amc As AMCPresentation)
        _lst = New List(Of AMCPresentation)
        _lst.Add(amc)
      End Sub

      Public Sub Addamc(amc As AMCPresentation)
        _lst.Add(amc)
        ' Re-sorts after every add so that _lst(0) is the earliest update and Last is the latest.
        _lst.Sort()
      End Sub
      Public Overrides Function ToString() As String
        If _lst.Count > 0 Then
          ' With a single record, both ends of the range show the same time.
          Return "From " & _lst(0).UpdateTime.AusShortTime & " to " & _lst.Last.UpdateTime.AusShortTime
        Else
          Return ""
        End If

      End Function

      Public Function CompareTo(other As SessionHolder) As Integer Implements IComparable(Of SessionHolder).CompareTo
        If Me._lst(0).UpdateTime > other._lst(0).UpdateTime Then
          Return 1
        ElseIf Me._lst(0).UpdateTime = other._lst(0).UpdateTime Then
          Return 0
        Else
          Return -1
        End If
      End Function

      ''' <summary>
      ''' CType throws if obj is not a SessionHolder. The order matches the generic overload, by
      ''' earliest UpdateTime.
      ''' </summary>
      Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Dim oth As SessionHolder = CType(obj, SessionHolder)
        If Me._lst(0).UpdateTime > oth._lst(0).UpdateTime Then
          Return 1
        ElseIf Me._lst(0).UpdateTime = oth._lst(0).UpdateTime Then
          Return 0
        Else
          Return -1
        End If
      End Function

      Public Overrides Function Equals(obj As Object) As Boolean
        Dim othac As SessionHolder = TryCast(obj, SessionHolder)
        If Not othac Is Nothing Then
          ' Only the first records' Session_ID is compared. Nothing, or anything that is not a
          ' SessionHolder, is unequal.
          Return Me.Session_ID = othac.Session_ID
        End If
        Return False
      End Function

      Public ReadOnly Property Session_ID As Long
        Get
          If _lst.Count > 0 Then
            Return _lst(0).Session_ID
          Else
            Return 0
          End If
        End Get
      End Property
    End Class

  End Class

  ''' <summary>
  ''' The three Double properties redeclare base members without the Decimal conversion. A caller
  ''' holding an AMCPresentation reference still gets the Decimal versions.
  ''' </summary>
  Public Class AMCPresentationEX
    Inherits AMCPresentation
    Public Sub New()
      MyBase.New()

    End Sub

    Public ReadOnly Property DebitElectronicDec As Double
      Get
        Return Me.Debit_Electronic / 100
      End Get
    End Property

    Public ReadOnly Property DebitNonElectronicDec As Double
      Get
        Return Me.Debit_Non_Electronic / 100
      End Get
    End Property

    Public ReadOnly Property CashInDec As Double
      Get
        Return Me.Cash_In / 100
      End Get
    End Property


  End Class

End Namespace
