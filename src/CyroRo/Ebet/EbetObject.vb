' Wraps one DataRow for an Ebet event as a read-only record and saves it to the EbetObjects table.
' Every typed property reads through GetPropvalue, which finds a column by the FieldNames member's
' name and turns DBNull, missing columns and failed conversions into Nothing or an empty string.
' isOk checks the required fields and stores the logger that GetPropvalue and GetNewCardData use
' later, so errors before that call are not logged. GetLstFields supplies the column values for
' SaveMe, and GetNewCardData and ShouldSaveGG use an EbetConfig to decide what card or voucher
' data to derive.
Imports System.Data
Imports CR.Bytes
Imports SQLLib
Imports SQLLib.ObjectBased
Imports NMPApp
Imports NMPApp.Ebet
Imports DAL.OBJ
Imports DAL.Serv
Imports CyroRo.Ebet

Namespace Ebet
Public Class EbetObject
    Implements IDbObject
    ''' <summary>
    ''' Assigned only in isOk, so it is Nothing until isOk has run and GetPropvalue failures before
    ''' then are silently dropped.
    ''' </summary>
    Dim _logger As CR.Logging.ALogBase
    ''' <summary>
    ''' Source row for every property; the parameterless constructor leaves it Nothing, in which
    ''' case GetPropvalue returns Nothing for every field.
    ''' </summary>
    Dim _dr As Data.DataRow
    ''' <summary>
    ''' Returns Nothing for any SelteToEventType not listed below, so callers must handle a Nothing
    ''' result.
    ''' </summary>
    Public Function GetNewCardData(venueid As String, egm As EGM, efg As EbetConfig) As EbetCardData
        Dim dr As EbetCardData = Nothing
        ' All four handled event types build the card data the same way from the stored row; the
        ' config only decides whether any is built.
        Select Case efg.SelteToEventType
            Case SelteToEventTypes.Cashout
                dr = New EbetCardData(_dr, venueid, egm)

            Case SelteToEventTypes.CardOut
                dr = New EbetCardData(_dr, venueid, egm)
            Case SelteToEventTypes.VoucherRedeem
                dr = New EbetCardData(_dr, venueid, egm)

            Case SelteToEventTypes.AutoPlay
                dr = New EbetCardData(_dr, venueid, egm)
        End Select
        If dr IsNot Nothing Then
            ' Passes whatever logger isOk last stored, which is Nothing if isOk was never called
            ' on this instance.
            dr.SetMVTAmount(efg, _logger)
        End If
        Return dr
    End Function


    Public ReadOnly Property ShortDesc As String
        Get
            Dim ov As Object = GetPropvalue(FieldNames.EventDesc)
            If ov IsNot Nothing Then
                Return ov.ToString
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads the same column as EventCode but parses its text, so a value of "12" gives 12.0 while
    ''' "abc" or DBNull gives Nothing; isOk uses this to reject non-numeric codes.
    ''' </summary>
    Public ReadOnly Property EventCodeIval As Double?
        Get
            Dim dval As Double
            Dim ov As Object = GetPropvalue(FieldNames.EventCode)
            If ov IsNot Nothing AndAlso Double.TryParse(ov.ToString, dval) Then
                Return dval
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ExtraData4 As String
        Get
            Dim ov As Object = GetPropvalue(FieldNames.ExtraData4)
            If ov IsNot Nothing Then
                Return ov.ToString
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property ExtraData1 As String
        Get
            Dim ov As Object = GetPropvalue(FieldNames.ExtraData1)
            If ov IsNot Nothing Then
                Return ov.ToString
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property ExtraData2 As String
        Get
            Dim ov As Object = GetPropvalue(FieldNames.ExtraData2)
            If ov IsNot Nothing Then
                Return ov.ToString
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property ExtraData3 As String
        Get
            Dim ov As Object = GetPropvalue(FieldNames.ExtraData3)
            If ov IsNot Nothing Then
                Return ov.ToString
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike ShortDesc and the ExtraData properties, a missing or DBNull value comes back as
    ''' Nothing, not an empty string.
    ''' </summary>
    Public ReadOnly Property CCRBarCode As String
        Get
            Return GetPropvalue(FieldNames.CCRBarCode)
        End Get
    End Property

    Public ReadOnly Property SubType As Double?
        Get
            Dim dval As Double
            Dim ov As Object = GetPropvalue(FieldNames.EventSubType)
            If ov IsNot Nothing AndAlso Double.TryParse(ov.ToString, dval) Then
                Return dval
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AuditId As Long?
        Get
            ' The Object-to-Long? conversion happens inside the Try on Return, so a value that
            ' cannot convert is swallowed and Nothing is returned instead of an exception.
            Dim ov As Object = GetPropvalue(FieldNames.AuditId)
            If ov IsNot Nothing Then
                Try
                    Return ov
                Catch exc As Exception
                End Try
            End If
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property EventTime As Date?
        Get
            Dim ov As Object = GetPropvalue(FieldNames.DateTime)
            If ov IsNot Nothing Then
                Try
                    Return ov
                Catch exc As Exception
                End Try
            End If
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property MchnLocn As String
        Get
            Return GetPropvalue(FieldNames.MchnLocn)
        End Get
    End Property
    Public ReadOnly Property MembName As String
        Get
            Return GetPropvalue(FieldNames.MembName)
        End Get
    End Property

    ''' <summary>
    ''' When the column is absent or cannot convert, Nothing becomes the enum's default zero value
    ''' rather than a distinct missing marker.
    ''' </summary>
    Public ReadOnly Property EventCode As EventCodes
        Get
            Dim ov As Object = GetPropvalue(FieldNames.EventCode)
            If ov IsNot Nothing Then
                Try
                    Return ov
                Catch exc As Exception
                End Try
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Badge As Integer?
        Get
            Dim ov As Object = GetPropvalue(FieldNames.Badge)
            If ov IsNot Nothing Then
                Try
                    Return ov
                Catch exc As Exception
                End Try
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CashValue As Decimal?
        Get
            Dim ov As Object = GetPropvalue(FieldNames.CashValue)
            If ov IsNot Nothing Then
                Try
                    Return ov
                Catch exc As Exception
                End Try
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Read from the TKAmount column, not a column named after the property.
    ''' </summary>
    Public ReadOnly Property CCRAmount As Decimal?
        Get
            Dim ov As Object = GetPropvalue(FieldNames.TKAmount)
            If ov IsNot Nothing Then
                Try
                    Return ov
                Catch exc As Exception
                End Try
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CashBalance As Decimal?
        Get
            Dim ov As Object = GetPropvalue(FieldNames.CashBalance)
            If ov IsNot Nothing Then
                Try
                    Return ov
                Catch exc As Exception
                End Try
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Leaves the row Nothing; GetLstFields would then throw because getfno reads the row directly.
    ''' </summary>
    Public Sub New()
    End Sub


    Public Sub SaveMe()
        BPService.Inst.SaveIDbObject(Me)
    End Sub

    Public Sub New(dr As DataRow)
        _dr = dr
    End Sub

    Public Function GetLstFields() As List(Of IFieldnameObject)
        'order by Evideon fields, then our fields
        Return New List(Of IFieldnameObject) From {getfno(FieldNames.ExtraData1), getfno(FieldNames.ExtraData2),
                                                   getfno(FieldNames.ExtraData3), getfno(FieldNames.ExtraData4),
                                                   getfno(FieldNames.EventSubType),
                                                   getfno(FieldNames.CCRBarCode), getfno(FieldNames.AuditId),
                                                   getfno(FieldNames.DateTime), getfno(FieldNames.MembName),
                                                   getfno(FieldNames.EventCode), getfno(FieldNames.Badge),
                                                   getfno(FieldNames.CashValue), getfno(FieldNames.CashBalance),
                                                   getfno(FieldNames.MeterTotBuyIn), getfno(FieldNames.MeterTotPayIn),
                                                   getfno(FieldNames.impersonateflag),
                                                   getfno(FieldNames.EventDesc), getfno(FieldNames.MchnLocn),
                                                   getfno(FieldNames.TKAmount)
                                                   }
    End Function
    ''' <summary>
    ''' Unlike GetPropvalue, this does not guard: a missing column or a Nothing row throws, and
    ''' DBNull is passed through unchanged to the saved field.
    ''' </summary>
    Private Function getfno(fn As FieldNames) As FieldnameObject
        Return New FieldnameObject(fn.ToString, _dr.Item(fn.ToString))
    End Function

    ''' <summary>
    ''' Always reports True, and the setter ignores the assigned value, so every save asks for an
    ''' insert.
    ''' </summary>
    Public Property ShouldInsert As Boolean Implements IDbObject.ShouldInsert
        Get
            Return True
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public ReadOnly Property TableName As String Implements IDbObject.TableName
        Get
            Return "EbetObjects"
        End Get
    End Property

    Public Property Connection As SqlClient.SqlConnection Implements IDbObject.Connection

    Public Property Ex As SqlClient.SqlException Implements IDbObject.Ex

    ''' <summary>
    ''' No primary key is supplied for this table.
    ''' </summary>
    Public ReadOnly Property PKObject As FieldnameObject Implements IDbObject.PKObject
        Get
            Return Nothing
        End Get
    End Property

    Public Function GetPropvalue(eprop As FieldNames) As Object
        ' NULL_VALUE is a sentinel config value meaning "no field", so it returns Nothing without
        ' touching the row.
        If eprop = FieldNames.NULL_VALUE Then
            Return Nothing
        End If

        Try
            If _dr IsNot Nothing Then

                ' Column lookup uses the enum member name, so each FieldNames name must match a
                ' DataRow column name exactly; a mismatch throws and falls to the catch below.
                Dim ov As Object = _dr.Item(eprop.ToString)
                If ov Is DBNull.Value Then
                    Return Nothing
                Else
                    Return ov
                End If
            Else
                Return Nothing
            End If

        Catch exc As Exception
            If _logger IsNot Nothing Then
                _logger.LogException("GetPropvalue", exc)
            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Checks AuditId, EventTime, EventCode and SubType in that order and stops at the first
    ''' missing one. The logger must not be Nothing when a check fails, because it is used directly.
    ''' </summary>
    Public Function isOk(logger As CR.Logging.ALogBase) As Boolean
        _logger = logger
        Dim eval As Double?
        If AuditId.HasValue = False Then
            logger.Logindebug("AuditId null")
            Return False
        End If
        If EventTime.HasValue = False Then
            logger.Logindebug("EventTime null")
            Return False
        End If
        eval = EventCodeIval
        If eval.HasValue = False Then
            logger.Logindebug("event code null")
            Return False
        End If
        eval = SubType
        If eval.HasValue = False Then
            logger.Logindebug("sub type null")
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Should we save the barcode, amount value of the voucher ticket/ticket out gift card
    ''' </summary>
    ''' <returns></returns>
    Public Function ShouldSaveGG(efg As EbetConfig) As Boolean
        ' The barcode and amount columns come from configuration; with NULL_VALUE either one reads
        ' Nothing and the result is False.
        Dim bcv As String = GetPropvalue(efg.BarCodeField)
        If bcv Is Nothing OrElse bcv.Length = 0 Then
            Return False
        End If
        Dim ov As Object = GetPropvalue(efg.AmountField)
        If ov Is Nothing Then
            Return False
        End If
        If ov.GetType Is GetType(String) Then
            ov = Trim(bcv.ToString)
        End If

        ' Only a numeric barcode qualifies: "0012345" passes when the amount column is non-null,
        ' while "AB12" returns False.
        If Not IsNumeric(bcv) Then
            Return False
        End If
        'amount value check has happend in pickready routine
        Return True
    End Function
    Public Overrides Function ToString() As String
        ' AuditId.Value throws when AuditId is Nothing, so this is only meaningful for rows that
        ' passed isOk.
        Return AuditId.Value & " event code " & EventCode & " sub type  " & SubType
    End Function
End Class

End Namespace
