' Turns one DataRow of card event data, plus a venue ID and an optional EGM, into a record for the
' EbetCardDatas table through the inherited saver. The constructors stamp ReadTime. SetMVTAmount
' fills CardDataType and the amount from a configured column, and it must run before GetLstFields
' or those fields stay at their defaults. GetLstFields reads row columns named after FieldNames
' members, so it needs an instance built with a row.
Imports NMPDAL
Imports SQLLib.ObjectBased
Imports NMPApp
Imports NMPApp.Ebet
Imports System.Net.Http
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports Newtonsoft.Json


Public Class EbetCardData
    Inherits CyroRo.Ebet.ObjectsaverBase
    ''' <summary>
    ''' ReadTime is the local time of construction, not of the event.
    ''' </summary>
    Public Sub New(dr As DataRow, venueid As String, egm As DAL.OBJ.EGM)
        _dr = dr
        _egm = egm
        Me.VenueId = venueid
        _ReadTime = Now
    End Sub
    Public Sub New()
        _ReadTime = Now
    End Sub
    Public Property VenueId As String
    Public Property CardDataType As SelteToEventTypes

    Public ReadOnly Property ReadTime As DateTime
    Public ReadOnly Property EventTime As DateTime?
        Get
            Return GetPropvalue(FieldNames.EventTime)
        End Get

    End Property
    ''' <summary>
    ''' CardDataType is set even when there is no row. AmountField -1 clears the amount; otherwise
    ''' its number is used as a column name, e.g. 3 reads column "3". Non-numeric values are only
    ''' logged and leave any earlier amount unchanged.
    ''' </summary>
    Public Sub SetMVTAmount(efg As DAL.OBJ.EbetConfig, logger As CR.Logging.ALogBase)
        Try
            CardDataType = efg.SelteToEventType
            If _dr IsNot Nothing Then
                Dim obj
                Select Case efg.AmountField
                    Case -1
                        _mvtamount = Nothing
                        Exit Sub
                    Case Else
                        obj = _dr(efg.AmountField.ToString())

                End Select
                If obj Is DBNull.Value Then
                    _MVTAmount = Nothing
                Else

                    ' Text is trimmed and scaled to hundredths with its sign kept: "12.34" becomes
                    ' 1234 and "-5.5" becomes -550.
                    If obj.GetType Is GetType(String) Then
                        obj = obj.ToString.Trim
                        If IsNumeric(obj) Then
                            Dim ent As Double = Double.Parse(obj)
                            _mvtamount = CLng(ent * 100)
                        Else
                            logger.Logindebug($"non nummeric amount field {efg.AmountField.ToString()}")
                        End If
                    Else
                        ' Non-text numbers are scaled and made positive, so -5.5 becomes 550,
                        ' unlike the text branch.
                        If IsNumeric(obj) Then
                            _MVTAmount = CLng(Math.Abs(obj * 100))
                        Else
                            logger.Logindebug($"non nummeric amount field {efg.AmountField.ToString()}")

                        End If

                    End If
                End If


            End If
        Catch ex As Exception
            ' Failures are swallowed after logging, and only logged if a logger was supplied.
            If logger IsNot Nothing Then logger.LogException("setMVTAmount", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Every instance is inserted; PKObject is Nothing, so no key is supplied here.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldInsert As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property TableName As String
        Get
            Return "EbetCardDatas"
        End Get
    End Property

    Public Overrides ReadOnly Property PKObject As FieldnameObject
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The six row fields come first, then the computed ones. A missing EGM is written as EGM_ID 0.
    ''' </summary>
    Public Overrides Function GetLstFields() As List(Of IFieldnameObject)
        Dim rs As New List(Of IFieldnameObject)
        With rs
            .Add(getfno(NMPApp.Ebet.FieldNames.EventTime))
            .Add(getfno(NMPApp.Ebet.FieldNames.Badge))
            .Add(getfno(NMPApp.Ebet.FieldNames.MemberName))
            .Add(getfno(NMPApp.Ebet.FieldNames.MchnLocn))

            .Add(getfno(NMPApp.Ebet.FieldNames.EventCode))
            .Add(getfno(NMPApp.Ebet.FieldNames.SubType))
            .Add(New FieldnameObject("VenueId", VenueId))
            If _egm IsNot Nothing Then

                .Add(New FieldnameObject("EGM_ID", _egm.PrimaryKey))
            Else
                .Add(New FieldnameObject("EGM_ID", 0))

            End If

            ' Nothing when SetMVTAmount was not called or found no usable value.
            .Add(New FieldnameObject("MVTAmount", _mvtamount))

            .Add(New FieldnameObject("CardDataType", CardDataType))
            .Add(New FieldnameObject("ReadTime", _ReadTime))
        End With
        Return rs

    End Function
    ReadOnly Property MVTAmount() As Double?
        Get
            Return _mvtamount
        End Get
    End Property
    ReadOnly Property MembName As String
        Get
            Return GetPropvalue(FieldNames.MemberName)
        End Get
    End Property
    ReadOnly Property Badge As String
        Get
            Return GetPropvalue(FieldNames.Badge)
        End Get
    End Property
    ReadOnly Property MchnLocn As String
        Get
            Return GetPropvalue(FieldNames.MchnLocn)
        End Get
    End Property
    ReadOnly Property EventCode As String
        Get
            Return GetPropvalue(FieldNames.EventCode)
        End Get
    End Property
    ReadOnly Property SubType As String
        Get
            Return GetPropvalue(FieldNames.SubType)
        End Get
    End Property
    ''' <summary>
    ''' The column name is the enum member's name, so row columns must match FieldNames exactly.
    ''' </summary>
    Private Function getfno(fn As FieldNames) As FieldnameObject
        Return New FieldnameObject(fn.ToString, _dr(fn.ToString()))
    End Function

    Dim _mvtamount As Double?
    Public Overrides Function ToString() As String
        Dim rs As String = "CardDataType " & CardDataType.ToString
        ' The date follows the type name with no space between them.
        If EventTime IsNot Nothing Then rs &= EventTime.Value.ToShortDateString
        rs &= " " & MembName
        rs &= "  MVTAmount " & _mvtamount
        rs &= "  MchnLocn " & MchnLocn
        rs &= " EventCode " & EventCode
        rs &= " SubType " & SubType
        Return rs

    End Function
End Class
